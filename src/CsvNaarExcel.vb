''' <summary>
''' Reads a CSV file into the public arrays of CsvArrays: row 0 holds the counts (lines, fields), row 1
''' the header names, the data follows from row 2. Quoted fields may hold the separator, doubled
''' quotes and line breaks.
''' </summary>
Public Class CsvNaarExcel
    ''' <summary>
    ''' Each parsed line as its list of fields, filled by TelCSVBestand and copied out by VulArray,
    ''' so TelCSVBestand must run first on the same instance.
    ''' </summary>
    Private ReadOnly _regels As New List(Of List(Of String))
    Private _maxVelden As Integer = 0

    ''' <summary>Parses the file and counts its lines and the largest number of fields in a line.
    ''' A missing file counts as empty.</summary>
    Public Sub TelCSVBestand(ByVal strBestand As String, ByVal strScheidingsTeken As String)
        ' Reset so a second parse on the same instance does not add to the first.
        _regels.Clear()
        _maxVelden = 0
        If Not System.IO.File.Exists(strBestand) Then Exit Sub
        Dim strTekst As String = System.IO.File.ReadAllText(strBestand)
        Dim regel As New List(Of String)
        Dim veld As New System.Text.StringBuilder
        Dim blnInQuotes As Boolean = False
        Dim i As Integer = 0
        While i < strTekst.Length
            Dim c As Char = strTekst(i)
            If blnInQuotes Then
                ' Inside quotes a doubled quote yields one quote character, and the second is
                ' skipped.
                If c = """"c AndAlso i + 1 < strTekst.Length AndAlso strTekst(i + 1) = """"c Then
                    veld.Append(c)
                    i += 1
                ElseIf c = """"c Then
                    blnInQuotes = False
                Else
                    veld.Append(c)
                End If
            ElseIf c = """"c Then
                ' A quote opens quoted mode even in mid-field, so ab"c,d"e with a comma separator
                ' becomes the single field abc,de.
                blnInQuotes = True
            ElseIf strTekst.Substring(i).StartsWith(strScheidingsTeken) Then
                regel.Add(veld.ToString())
                veld.Clear()
                ' Skips the rest of the separator, and the loop's own increment passes its last
                ' character.
                i += strScheidingsTeken.Length - 1
            ElseIf c = vbCr OrElse c = vbLf Then
                ' CR LF counts as one line break, and a lone CR or LF also ends the line; breaks
                ' inside quotes stay in the field.
                If c = vbCr AndAlso i + 1 < strTekst.Length AndAlso strTekst(i + 1) = vbLf Then i += 1
                regel.Add(veld.ToString())
                VoegRegelToe(regel)
                regel = New List(Of String)
                veld.Clear()
            Else
                veld.Append(c)
            End If
            i += 1
        End While
        ' Keeps a last line with no trailing break; text ending in a break adds nothing here.
        If veld.Length > 0 OrElse regel.Count > 0 Then
            regel.Add(veld.ToString())
            VoegRegelToe(regel)
        End If
    End Sub

    Private Sub VoegRegelToe(ByVal regel As List(Of String))
        ' A blank line parses to one empty field and is dropped, so it is not counted.
        If regel.Count = 1 AndAlso regel(0) = "" Then Exit Sub
        _regels.Add(regel)
        _maxVelden = Math.Max(_maxVelden, regel.Count)
    End Sub

    Public Sub VerwerkCSVNaarPubArray(ByVal strBestand As String, ByVal strScheidingsTeken As String)
        strPubArrayCSV = VulArray()
        ' For the three-by-four example both values are 3, which are the last row and the last
        ' column index.
        intPubMaxRegelsCSV = strPubArrayCSV.GetUpperBound(0)
        intPubMaxVeldenCSV = strPubArrayCSV.GetUpperBound(1)
    End Sub

    Public Sub VerwerkCSVNaarPubArrayB(ByVal strBestand As String, ByVal strScheidingsTeken As String)
        strPubArrayBCSV = VulArray()
        intPubMaxRegelsBCSV = strPubArrayBCSV.GetUpperBound(0)
        intPubMaxVeldenBCSV = strPubArrayBCSV.GetUpperBound(1)
    End Sub

    Private Function VulArray() As String(,)
        ' Three lines of at most four fields give String(3,3), with row 0 holding "3" and "4" and
        ' rows 1 to 3 holding the lines. Cells past the end of a shorter line stay Nothing, and an
        ' empty parse gives String(1,0).
        Dim strArray(Math.Max(_regels.Count, 1), Math.Max(_maxVelden, 1) - 1) As String
        strArray(0, 0) = CStr(_regels.Count)
        ' With a single column there is no cell for the field count.
        If _maxVelden > 1 Then strArray(0, 1) = CStr(_maxVelden)
        For r As Integer = 0 To _regels.Count - 1
            For v As Integer = 0 To _regels(r).Count - 1
                strArray(r + 1, v) = _regels(r)(v)
            Next
        Next
        Return strArray
    End Function

    ''' <summary>Gives ";" when the first line has more semicolons than commas outside quotes, else ",".</summary>
    Public Function ControlleerCVSScheidingsTeken(ByVal strBestand As String) As String
        Dim intPuntKomma As Integer = 0
        Dim intKomma As Integer = 0
        Dim blnInQuotes As Boolean = False
        If System.IO.File.Exists(strBestand) Then
            Using re As New System.IO.StreamReader(strBestand)
                ' Only the first line is checked, and an empty file reads as "".
                For Each c As Char In If(re.ReadLine(), "")
                    If c = """"c Then blnInQuotes = Not blnInQuotes
                    If Not blnInQuotes AndAlso c = ";"c Then intPuntKomma += 1
                    If Not blnInQuotes AndAlso c = ","c Then intKomma += 1
                Next
            End Using
        End If
        ' A tie, including no separators at all, gives ",".
        Return If(intPuntKomma > intKomma, ";", ",")
    End Function
End Class
