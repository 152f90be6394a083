' Stand-in for Excel (part of the stand-in for Windows PowerShell and Office 365, see Api.vb):
' Excel is a host program that cannot be had here. New-Object -ComObject excel.application finds
' this class by its ProgId; it has only the members that the program's script calls, reads the
' text file into cells and shows the sheet in a plain grid window.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace System.Management.Automation

    ''' <summary>A plain window with a grid, for Out-GridView and the Excel stand-in.</summary>
    Friend Class GridWindow
        Inherits Form

        Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .Name = "Grid"}

        Friend Sub New(ByVal title As String)
            Text = title
            Name = "GridWindow"
            ClientSize = New Drawing.Size(700, 400)
            Controls.Add(Grid)
        End Sub

        Friend Sub Fill(ByVal headers As IEnumerable(Of String), ByVal rows As IEnumerable(Of String()))
            Grid.Rows.Clear()
            Grid.Columns.Clear()
            For Each header As String In headers
                Grid.Columns.Add(header, header)
            Next
            For Each row As String() In rows
                If Grid.Columns.Count < row.Length Then
                    For i As Integer = Grid.Columns.Count To row.Length - 1
                        Grid.Columns.Add("Column" & (i + 1), "")
                    Next
                End If
                Grid.Rows.Add(row.Cast(Of Object).ToArray())
            Next
        End Sub
    End Class

    <ProgId("Excel.Application")>
    Friend Class ExcelApplication
        Private _visible As Boolean
        Private _window As GridWindow
        Private ReadOnly _workbooks As New ExcelWorkbooks(Me)

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                Redraw()
            End Set
        End Property

        Public ReadOnly Property Workbooks As ExcelWorkbooks
            Get
                Return _workbooks
            End Get
        End Property

        Public ReadOnly Property Application As ExcelApplication
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Index 5 is the list separator of the system's regional settings.</summary>
        Public Function International(ByVal index As Integer) As Object
            ' Any index other than 5 gives Nothing here, whereas Excel answers each index of its
            ' XlApplicationInternational list.
            If index = 5 Then Return Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
            Return Nothing
        End Function

        ''' <summary>Shows the first sheet of the last workbook in the window, once visible.</summary>
        Friend Sub Redraw()
            If Not _visible Then Exit Sub
            If _window Is Nothing OrElse _window.IsDisposed Then
                _window = New GridWindow("Excel")
                _window.Show()
            End If
            Dim sheet As ExcelWorksheet = If(_workbooks.Items.Count = 0, Nothing, _workbooks.Items.Last().Worksheets.Item(1))
            If sheet Is Nothing Then Exit Sub
            _window.Text = "Excel - " & sheet.Name
            Dim width As Integer = If(sheet.Cells.Count = 0, 0, sheet.Cells.Max(Function(r) r.Length))
            ' Headers wrap after Z, so the 27th column is headed A again here, whereas Excel names
            ' it AA.
            _window.Fill(Enumerable.Range(0, width).Select(Function(i) ChrW(AscW("A"c) + i Mod 26).ToString()), sheet.Cells)
        End Sub
    End Class

    Friend Class ExcelWorkbooks
        Friend ReadOnly Items As New List(Of ExcelWorkbook)
        Private ReadOnly _excel As ExcelApplication

        Friend Sub New(ByVal excel As ExcelApplication)
            _excel = excel
        End Sub

        Public Function Add() As ExcelWorkbook
            Dim book As New ExcelWorkbook(_excel)
            Items.Add(book)
            _excel.Redraw()
            Return book
        End Function
    End Class

    Friend Class ExcelWorkbook
        Private ReadOnly _sheets As ExcelSheets

        Friend Sub New(ByVal excel As ExcelApplication)
            _sheets = New ExcelSheets(excel)
        End Sub

        Public ReadOnly Property Worksheets As ExcelSheets
            Get
                Return _sheets
            End Get
        End Property
    End Class

    Friend Class ExcelSheets
        Private ReadOnly _sheet As ExcelWorksheet

        Friend Sub New(ByVal excel As ExcelApplication)
            _sheet = New ExcelWorksheet(excel)
        End Sub

        ''' <summary>A new workbook has one sheet, number 1.</summary>
        Public Function Item(ByVal index As Integer) As ExcelWorksheet
            If index <> 1 Then Throw New ArgumentOutOfRangeException(NameOf(index))
            Return _sheet
        End Function
    End Class

    Friend Class ExcelWorksheet
        Friend ReadOnly Excel As ExcelApplication
        Friend ReadOnly Cells As New List(Of String())
        Private _name As String = "Sheet1"
        Private ReadOnly _queryTables As New ExcelQueryTables(Me)

        Friend Sub New(ByVal excel As ExcelApplication)
            Me.Excel = excel
        End Sub

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                Excel.Redraw()
            End Set
        End Property

        Public ReadOnly Property QueryTables As ExcelQueryTables
            Get
                Return _queryTables
            End Get
        End Property

        Public Function Range(ByVal address As String) As String
            ' This returns the address string itself, whereas Excel returns a Range object for the
            ' cells.
            Return address
        End Function
    End Class

    Friend Class ExcelQueryTables
        Private ReadOnly _sheet As ExcelWorksheet
        Private ReadOnly _tables As New List(Of ExcelQueryTable)

        Friend Sub New(ByVal sheet As ExcelWorksheet)
            _sheet = sheet
        End Sub

        ''' <summary>
        ''' The destination is ignored, and rows always start at the sheet's first cell, whereas
        ''' Excel puts the imported data at the destination range.
        ''' </summary>
        Public Function Add(ByVal connection As String, ByVal destination As Object) As ExcelQueryTable
            Dim table As New ExcelQueryTable(_sheet, connection, "ExternalData_" & (_tables.Count + 1))
            _tables.Add(table)
            Return table
        End Function

        Public Function Item(ByVal name As String) As ExcelQueryTable
            Return _tables.First(Function(t) t.Name = name)
        End Function
    End Class

    ''' <summary>A text import: Refresh reads the file named by the "TEXT;" connection into the sheet.</summary>
    Friend Class ExcelQueryTable
        Private ReadOnly _sheet As ExcelWorksheet
        Private ReadOnly _connection As String
        Public ReadOnly Property Name As String
        Public Property TextFileOtherDelimiter As String = ""
        Public Property TextFileCommaDelimiter As Boolean
        Public Property TextFileParseType As Integer
        Public Property TextFileColumnDataTypes As Object
        Public Property AdjustColumnWidth As Integer

        Friend Sub New(ByVal sheet As ExcelWorksheet, ByVal connection As String, ByVal name As String)
            _sheet = sheet
            _connection = connection
            Me.Name = name
        End Sub

        ''' <summary>
        ''' TextFileParseType, TextFileColumnDataTypes and AdjustColumnWidth are stored but never
        ''' read, and this always returns True.
        ''' </summary>
        Public Function Refresh() As Boolean
            Dim separators As String = If(TextFileCommaDelimiter, ",", "") & TextFileOtherDelimiter
            _sheet.Cells.Clear()
            _sheet.Cells.AddRange(Cmdlets.ParseCsv(IO.File.ReadAllText(_connection.Substring(_connection.IndexOf(";"c) + 1)), separators).Select(Function(r) r.ToArray()))
            _sheet.Excel.Redraw()
            Return True
        End Function

        ''' <summary>
        ''' The body is empty, so the table stays in its list, whereas Excel removes the query
        ''' table.
        ''' </summary>
        Public Sub Delete()
        End Sub
    End Class

End Namespace
