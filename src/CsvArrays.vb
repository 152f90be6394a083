''' <summary>
''' Two shared string grids, each with its row and field bounds, used by the CSV import and export
''' handlers.
''' </summary>
Module CsvArrays
    Public intPubMaxRegelsCSV As Integer = 0
    Public intPubMaxVeldenCSV As Integer = 0
    Public strPubArrayCSV(,) As String

    Public intPubMaxRegelsBCSV As Integer = 0
    Public intPubMaxVeldenBCSV As Integer = 0
    Public strPubArrayBCSV(,) As String

End Module
