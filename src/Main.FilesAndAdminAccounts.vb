Imports System.IO
Imports System.Security.Cryptography
Imports System.Management.Automation
Imports System.Management.Automation.Runspaces
Imports Office365Manager.Encryption

Partial Public Class Main
  Inherits System.Windows.Forms.Form
  Private Function OpenInExcelByPowershell(ByVal strFileName As String) As String
    Dim Powershell As String = ""

    ' A missing file, or one of 2 bytes or less, gets only an empty workbook named after it; the
    ' text import is skipped.
    If System.IO.File.Exists(strFileName) AndAlso My.Computer.FileSystem.GetFileInfo(strFileName).Length > 2 Then
      ' Single quotes are doubled because the path sits inside a PowerShell single-quoted string,
      ' so a name like O'Brien.csv stays one literal; -LiteralPath keeps characters such as [ and
      ' ] in the name from being read as wildcards.
      Powershell &= "$csv = Get-Item -LiteralPath '" & Replace(strFileName, "'", "''") & "'" & vbCrLf
      Powershell &= "$excel = New-Object -ComObject excel.application" & vbCrLf
      Powershell &= "$excel.visible = $true" & vbCrLf
      Powershell &= "$workbook = $excel.Workbooks.Add()" & vbCrLf
      Powershell &= "$worksheet = $workbook.worksheets.Item(1)" & vbCrLf
      Powershell &= "$worksheet.Name = $csv.basename" & vbCrLf
      Powershell &= "$arrFormats = @()" & vbCrLf
      ' Every one of 255 columns gets format 2, Excel's text format, so values such as leading
      ' zeros or long numbers stay as written.
      Powershell &= "$columnCount = 255 #$worksheet.Cells.Columns.Count" & vbCrLf
      Powershell &= "for ($i=1;$i -le $columnCount; $i++) {$arrFormats += 2}" & vbCrLf
      Powershell &= "$TxtConnector = (""TEXT;"" + $csv.fullname)" & vbCrLf
      Powershell &= "$Connector = $worksheet.QueryTables.add($TxtConnector,$worksheet.Range(""A1""))" & vbCrLf
      Powershell &= "$query = $worksheet.QueryTables.item($Connector.name)" & vbCrLf
      ' International(5) is the Windows list separator, so files split on ";" in locales that use
      ' it, as well as on commas.
      Powershell &= "$query.TextFileOtherDelimiter = $Excel.Application.International(5)" & vbCrLf
      Powershell &= "$query.TextFileCommaDelimiter = $True" & vbCrLf
      ' Parse type 1 is delimited text rather than fixed width.
      Powershell &= "$query.TextFileParseType  = 1" & vbCrLf
      Powershell &= "$query.TextFileColumnDataTypes = $arrFormats" & vbCrLf
      Powershell &= "$query.AdjustColumnWidth = 1" & vbCrLf
      Powershell &= "$query.Refresh()" & vbCrLf
      ' Deleting the query after Refresh keeps the imported cells but removes the link back to the
      ' CSV file.
      Powershell &= "$query.Delete()" & vbCrLf
      Powershell &= "Remove-Item variable:arrFormats" & vbCrLf
      ' The COM objects are released and collected so the script's session does not keep an Excel
      ' process alive after the user closes it.
      Powershell &= "[System.Runtime.Interopservices.Marshal]::ReleaseComObject($worksheet)" & vbCrLf
      Powershell &= "[System.Runtime.Interopservices.Marshal]::ReleaseComObject($workbook)" & vbCrLf
      Powershell &= "[System.Runtime.Interopservices.Marshal]::ReleaseComObject($excel)" & vbCrLf
      Powershell &= "[System.GC]::Collect() " & vbCrLf
      Powershell &= "[System.GC]::WaitForPendingFinalizers()" & vbCrLf

      ' Only the script text is returned; running it is left to the caller.
      Return Powershell
    Else
      Powershell &= "$csv = Get-Item -LiteralPath '" & Replace(strFileName, "'", "''") & "'" & vbCrLf
      Powershell &= "$excel = New-Object -ComObject excel.application" & vbCrLf
      Powershell &= "$excel.visible = $true" & vbCrLf
      Powershell &= "$workbook = $excel.Workbooks.Add()" & vbCrLf
      Powershell &= "$worksheet = $workbook.worksheets.Item(1)" & vbCrLf
      Powershell &= "$worksheet.Name = $csv.basename" & vbCrLf

      Powershell &= "[System.Runtime.Interopservices.Marshal]::ReleaseComObject($worksheet)" & vbCrLf
      Powershell &= "[System.Runtime.Interopservices.Marshal]::ReleaseComObject($workbook)" & vbCrLf
      Powershell &= "[System.Runtime.Interopservices.Marshal]::ReleaseComObject($excel)" & vbCrLf
      Powershell &= "[System.GC]::Collect() " & vbCrLf
      Powershell &= "[System.GC]::WaitForPendingFinalizers()" & vbCrLf

      Return Powershell
    End If
  End Function

  Private Function OpenEenBestand(ByVal sCurrentDir As String, ByVal sOmschrijving As String, ByVal Filter As String, ByVal sHuidigeSelectie As String) As String
    'Open een bestandsdialog om een bestand te openen (bestandsnaam teruggeven)
    Dim opd As OpenFileDialog = New OpenFileDialog()

    With opd
      .Filter = Filter
      .FilterIndex = 1

      If sCurrentDir <> "" Then
        .InitialDirectory = sCurrentDir
      Else
        .InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal).ToString
      End If

      .Title = sOmschrijving

      If .ShowDialog() = DialogResult.OK Then
        OpenEenBestand = .FileName  'gekozen bestand doorgeven
      Else
        ' On cancel the value passed in is handed back, so the caller's current selection stays
        ' unchanged.
        OpenEenBestand = sHuidigeSelectie 'medegegeven waarde teruggeven
      End If

    End With
  End Function

  Private Overloads Function SaveEenBestand(ByVal sCurrentDir As String, ByVal sOmschrijving As String, ByVal Filter As String, ByVal OverwriteCheck As Boolean) As String
    Dim sfd As SaveFileDialog = New SaveFileDialog()

    With sfd
      .Filter = Filter
      .FilterIndex = 1

      If sCurrentDir <> "" Then
        .InitialDirectory = sCurrentDir
      Else
        .InitialDirectory = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
      End If

      .OverwritePrompt = OverwriteCheck
      .Title = sOmschrijving
      .ShowDialog()

      ' On cancel FileName stays "", which callers treat as no file chosen.
      SaveEenBestand = .FileName
    End With
  End Function

  Private Sub TweeDimensionaalArrayToCSV(ByVal DataArray(,) As String, Optional ByVal strExtraTekst As String = "", Optional ByVal strFileNaam As String = "")
    ' haal de lijnen van een array op en zet deze in een CSV bestand
    ' wordt gebruikt bij het maken van backups
    Dim line As String = ""
    Dim FileName As String = ""

    If strFileNaam <> "" Then
      FileName = strFileNaam
    Else
      FileName = SaveEenBestand("", "Save CSV File " & strExtraTekst, "CSV files (*.csv)|*.csv|All files (*.*)|*.*", True)
      If FileName = "" Then Exit Sub              'geen bestandnaam, dan niks doen.
    End If

    Try
      Using sw As StreamWriter = New StreamWriter(FileName)
        For i As Integer = DataArray.GetLowerBound(0) To DataArray.GetUpperBound(0)
          ' Every field is wrapped in quotes, and a quote in it doubled: a row a, b, c is written
          ' as "a","b","c".
          If i <> 0 Then                                      ' eerste regel geeft aantallen, dus niet opslaan
            For j As Integer = DataArray.GetLowerBound(1) To DataArray.GetUpperBound(1)
              Dim strVeld As String = Replace(DataArray(i, j), """", """""")
              If j = DataArray.GetLowerBound(1) AndAlso j = DataArray.GetUpperBound(1) Then
                line = """" & strVeld & """"
              ElseIf j = DataArray.GetLowerBound(1) Then
                line = line & """" & strVeld & ""","""
              ElseIf j = DataArray.GetUpperBound(1) Then
                line = line & strVeld & """"
              Else
                line = line & strVeld & ""","""
              End If
            Next
            sw.WriteLine(line)
          End If
          line = ""
        Next
        sw.Flush()
        sw.Close()
      End Using
    Catch e As Exception
      MessageBox.Show(e.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
    End Try

  End Sub

  Private Function Encrypt(ByRef pPassPhrase As String, ByVal pTextToEncrypt As String) As String
    '---set the passphrase (16 characters limit)---
    If pPassPhrase.Length > 16 Then pPassPhrase = pPassPhrase.Substring(0, 16)
    ' Empty or whitespace-only text gives an empty string, so such a field is written as an empty
    ' line.
    If pTextToEncrypt.Trim.Length = 0 Then Return String.Empty
    '---Holder for the passphrase data type---'
    Dim passphrase As New Encryption.Data(pPassPhrase)
    '---grab a new instance of the Rijndael Provider---
    Dim sym As New Encryption.Symmetric(Encryption.Symmetric.Provider.Rijndael, True)
    '---pass our text into a Data type---
    Dim data As New Encryption.Data(pTextToEncrypt)
    '---obtain the encrypted results
    Dim encrypted As Encryption.Data = sym.Encrypt(data, passphrase)
    '---retrieve the hexidecimal result or store it in a string
    Return encrypted.ToHex()
  End Function

  Private Function Decrypt(ByRef pPassPhrase As String, ByVal pHexStream As String) As String
    Try
      '---Symmetric class encapsulates the symmetric encryption algos---
      Dim symetric As New Encryption.Symmetric(Encryption.Symmetric.Provider.Rijndael, True)
      '---Holder of the cipher text---
      Dim decrypted As New Encryption.Data
      '---populate the cipher text data structure---
      decrypted.Hex = pHexStream
      '---perform the decryption---
      Dim original As Encryption.Data = symetric.Decrypt(decrypted, New Encryption.Data(pPassPhrase))
      '---return the results---
      Return original.Text
    Catch ex As Exception
      ' Any decryption failure gives Nothing, which compares equal to "" in Visual Basic, so that
      ' row is treated as an empty slot.
      Return Nothing
    End Try
  End Function

  Private Sub btnSaveAdminUsername_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAdminUsername.Click
    'look through the combobox for the username, if the username allready exists warn user, perhaps it was a mistake and he wanted to change the password only???
    'but combobox should only contain passwords from users, not endusers from office365 (we have no acces in that way)
    'If username is not in box just add username and password

    Dim shtItemCount As Int16 = 0
    Dim shtRecCount As Int16 = 0

    If cmbUserName.Text.Trim = "" Or txtPass.Text.Trim = "" Then
      MessageBox.Show("No Username of Password entered!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    ' The loop runs to shtUsersMaxAantalSave inclusive, so the array must have at least
    ' shtUsersMaxAantalSave + 1 rows.
    For shtRecCount = 0 To shtUsersMaxAantalSave Step 1
      ' The match is case-sensitive, so "Jan" and "jan" count as different users.
      If cmbUserName.Text.Trim = strUsersAndPass(shtRecCount, 0) Then
        If MessageBox.Show("User '" & cmbUserName.Text & "' allready exists, replace password?", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
          Exit Sub
        Else
          strUsersAndPass(shtRecCount, 1) = txtPass.Text.Trim
          SaveIniFile()
          Exit Sub
        End If
      End If
    Next

    'Add User
    If shtUsersCounter >= shtUsersMaxAantalSave Then
      MessageBox.Show("Userlist can't be longer than " & CStr(shtUsersCounter) & " users", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    shtUsersCounter += 1
    ' The new entry goes at row counter - 1, which relies on rows 0 to counter - 2 already being
    ' filled with no gaps.
    strUsersAndPass(shtUsersCounter - 1, 0) = cmbUserName.Text.Trim
    strUsersAndPass(shtUsersCounter - 1, 1) = txtPass.Text.Trim
    'refill de combobox
    cmbUserName.Items.Clear()                                                   ' fill the combobox with all the usernames
    shtItemCount = 0
    ' The counter is rebuilt from the rows that actually hold a name, not carried over from the
    ' increment above.
    shtUsersCounter = 0
    For shtRecCount = 0 To shtUsersMaxAantalSave Step 1
      If strUsersAndPass(shtRecCount, 0) <> "" Then
        cmbUserName.Items.Add(strUsersAndPass(shtRecCount, 0))
        shtItemCount += 1
        shtUsersCounter = shtItemCount
      End If
    Next

    SaveIniFile()
  End Sub

  Private Sub btnDeleteAdminUsername_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAdminUsername.Click
    Dim shtItemCount As Int16 = 0
    Dim shtRecCount As Int16 = 0

    If cmbUserName.Text = "" Or cmbUserName.Items.Count < 1 Or cmbUserName.SelectedIndex = -1 Then
      MessageBox.Show("Nothing selected or nothing to delete!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    If MessageBox.Show("Are you sure you want to delete '" & cmbUserName.Text & "'", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
      Exit Sub
    End If

    'delete record from array, strUsersAndPass
    '"Empty out" seleted item, but where is the selected item, take the first userpass in the array.....
    shtUsersCounter = shtUsersCounter - 1
    'delete from the strUsersAndPass() the at conmbo selected entry at index
    strUsersAndPass(cmbUserName.SelectedIndex, 0) = ""
    strUsersAndPass(cmbUserName.SelectedIndex, 1) = ""
    cmbUserName.Text = ""
    txtPass.Text = ""

    'copy up any records which are not empty, to avoid empty cracks
    SaveIniFile()

    ' SaveIniFile writes only non-empty rows, so clearing the array and reading the file back
    ' packs the entries: filled rows 0 and 2 with row 1 emptied come back as rows 0 and 1.
    For shtRecCount = 0 To shtUsersMaxAantalSave Step 1
      strUsersAndPass(shtRecCount, 0) = ""
      strUsersAndPass(shtRecCount, 1) = ""
    Next

    LoadIniFile()

    cmbUserName.Items.Clear()                                                   ' fill the combobox with all the usernames
    shtItemCount = 0
    shtUsersCounter = 0
    For shtRecCount = 0 To shtUsersMaxAantalSave Step 1
      If strUsersAndPass(shtRecCount, 0) <> "" Then
        cmbUserName.Items.Add(strUsersAndPass(shtRecCount, 0))
        shtItemCount += 1
        shtUsersCounter = shtItemCount
      End If
    Next
  End Sub

  Private Sub cmbUserName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUserName.SelectedIndexChanged
    ' SelectedIndex equals the array row only while the rows are packed from 0 without gaps,
    ' because the combobox is filled in array order and skips empty rows.
    If cmbUserName.SelectedIndex = -1 Then Exit Sub
    txtPass.Text = strUsersAndPass(cmbUserName.SelectedIndex, 1)
    blnChangedUserEmailAlias = True
  End Sub

#Region "File inout"
  Private Sub LoadIniFile()
    ' Any read or parse error is swallowed here; rows read before the error stay loaded and the
    ' rest keep their old values.
    Try
      If System.IO.File.Exists(Application.StartupPath & "\GARRILIA Office365 GUI Manager.ini") Then
        Using re As StreamReader = New StreamReader(Application.StartupPath & "\GARRILIA Office365 GUI Manager.ini") 'Not using anymore, unless you use it with a Using statement. Then calling Dispose for you to clean up any StreamReader with the C# using (StreamReader re = new StreamReader(new_file)) *** (Using ...blablabla... End Using) will automatically close the file, even if an exception is thrown.
          With re
            ' SaveIniFile always writes "1" as this first line.
            shtPubVersieInstellingen = CShort(.ReadLine)
            shtUsersCounter = CShort(.ReadLine)
            If shtUsersCounter > 0 Then
              For r As Int16 = 0 To shtUsersCounter - 1 Step 1
                strUsersAndPass(r, 0) = Decrypt("PASSPHRASE_HERE", .ReadLine)    'load username    
                strUsersAndPass(r, 1) = Decrypt("PASSPHRASE_HERE", .ReadLine)    'load password
              Next
            End If
          End With
        End Using
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub SaveIniFile()
    Try
      ' The file is overwritten in full on every save.
      Using sw As StreamWriter = New StreamWriter(Application.StartupPath & "\GARRILIA Office365 GUI Manager.ini")
        With sw
          .WriteLine("1")                                           'Versies
          ' LoadIniFile reads exactly this many username/password line pairs, so it must equal the
          ' number of non-empty rows written below.
          .WriteLine(shtUsersCounter.ToString)
          For w As Int16 = 0 To shtUsersMaxAantalSave Step 1
            If strUsersAndPass(w, 0) <> "" Then
              .WriteLine(Encrypt("PASSPHRASE_HERE", strUsersAndPass(w, 0)))    'username
              .WriteLine(Encrypt("PASSPHRASE_HERE", strUsersAndPass(w, 1)))    'password
            End If
          Next w
        End With
      End Using
    Catch ex As Exception
      MessageBox.Show("Writing of userslist file failed!!!" & Environment.NewLine & ex.Message, "Error!!!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
    End Try
  End Sub

#End Region                               ' File inout

  Private Sub btnSortAdminUsername_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortAdminUsername.Click
    Dim shtItemCount As Int16 = 0
    Dim shtRecCount As Int16 = 0

    If cmbUserName.Items.Count < 2 Then    ' niks te sorteren
      Exit Sub
    End If
    ' The sort loops run to MaxItemsArray inclusive, so one row past the last entry takes part;
    ' being empty it sorts to the front, and the save and reload below drop it again.
    MaxItemsArray = cmbUserName.Items.Count
    StartSort()
    Sorteren()
    EindeSort()
    SaveIniFile()
    'Now clear the list and reload from list.
    For shtRecCount = 0 To shtUsersMaxAantalSave Step 1
      strUsersAndPass(shtRecCount, 0) = ""
      strUsersAndPass(shtRecCount, 1) = ""
    Next

    LoadIniFile()

    cmbUserName.Items.Clear()                                                   ' fill the combobox with all the usernames
    shtItemCount = 0
    shtUsersCounter = 0
    For shtRecCount = 0 To shtUsersMaxAantalSave Step 1
      If strUsersAndPass(shtRecCount, 0) <> "" Then
        cmbUserName.Items.Add(strUsersAndPass(shtRecCount, 0))
        shtItemCount += 1
        shtUsersCounter = shtItemCount
      End If
    Next
  End Sub

  Private Sub StartSort()
    'maak een array aan die van de pr array alle waarden bevat voor het te sorteren veld.
    Dim r As Integer


    'voor strings
    For r = 0 To MaxItemsArray Step 1
      ' Here the sort key (the username) sits in column 1 and the password in column 0, the
      ' reverse of strUsersAndPass; EindeSort swaps them back.
      ArrayDim2(r, 1) = strUsersAndPass(r, 0)   'veld waarop gesorteerd wordt (b.v. familienaam)
      ArrayDim2(r, 0) = strUsersAndPass(r, 1)
    Next
  End Sub

  Private Sub EindeSort()
    'zet de array
    Dim r As Integer

    'voor strings
    For r = 0 To MaxItemsArray Step 1
      strUsersAndPass(r, 0) = CStr(RankResultArray(r, 1))
      strUsersAndPass(r, 1) = CStr(RankResultArray(r, 0))
    Next
  End Sub

  Private Sub Sorteren()
    'De array die de sortering bevat
    ReDim RankResultArray(MaxItemsArray, 1)
    Dim sbTemp(MaxItemsArray) As Object
    Dim stTotal As Integer
    Dim r As Integer
    Dim t As Integer
    Dim v As Integer
    Dim gevonden As Boolean

    'zet de data van de addemail in een algemene array (kan via arraylist maar omzetten naar arraylist en terug kost te veel tijd.)
    Dim strTempSort(MaxItemsArray) As String

    For r = 0 To MaxItemsArray Step 1
      strTempSort(r) = CStr(ArrayDim2(r, 1))
    Next

    ' Array.Sort compares the strings using the current culture, so the order can differ between
    ' Windows language settings.
    Array.Sort(strTempSort)
    stTotal = 0

    For r = 0 To MaxItemsArray Step 1
      RankResultArray(r, 1) = strTempSort(r)
      For t = 0 To MaxItemsArray Step 1

        gevonden = False

        ' Usernames are unique in the list, because saving an existing name only replaces its
        ' password, so the first row with this name supplies the matching password.
        If strTempSort(r) = ArrayDim2(t, 1) Then
          'Indien dubbele waarden , dan checken of het resultaat al in de array staat.
          For v = 0 To stTotal Step 1
            If sbTemp(v) <> "" Then
              If sbTemp(v) = ArrayDim2(t, 0) Then
                Exit For
              End If
            End If
          Next v
          If Not gevonden Then
            RankResultArray(r, 0) = ArrayDim2(t, 0)
            sbTemp(stTotal) = ArrayDim2(t, 0)
            stTotal += 1
            Exit For
          End If
        End If
      Next
    Next
  End Sub
End Class
