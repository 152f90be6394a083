Imports System.Management.Automation
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkExImCountry As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImState As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImCity As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImPostalcode As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImStreetaddress As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImFax As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImMobilephone As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImPhonenumber As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImOffice As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImDepartment As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImTitle As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImDisplayname As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImLastname As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImFirstname As System.Windows.Forms.CheckBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents chkExImManager As System.Windows.Forms.CheckBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents btnExImSelectDeselect As System.Windows.Forms.Button
    Friend WithEvents btnExImUpdateContacts As System.Windows.Forms.Button
    Friend WithEvents btnExImExportContacts As System.Windows.Forms.Button
    Friend WithEvents chkExImOpenInExcel As System.Windows.Forms.CheckBox
    Friend WithEvents btnExImOpenCVSInExcel As System.Windows.Forms.Button
    Friend WithEvents Testbutton As System.Windows.Forms.Button
    Friend WithEvents chkExImDirectExport As System.Windows.Forms.CheckBox
    Friend WithEvents chkExImDirectImport As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Tooltip text lives in this one component and is set per control with SetToolTip, not stored
    ''' on the controls themselves.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' This is a form-level field, so its text survives from one button click to the next. Whatever
    ''' was built last stays here until it is assigned again.
    ''' </summary>
    Dim strOffice365Script As String               ' This is the PowerShell script we're going to build
    ''' <summary>
    ''' This stays Nothing until an instance is created with New, and every method on the form
    ''' shares that same instance.
    ''' </summary>
    Dim MyStringBuilder As System.Text.StringBuilder  ' This is a Stringbuilder

    ''' <summary>
    ''' A class-level Dim is Private. Of the fields below, only this one is Public, so code outside
    ''' the form can read and change it.
    ''' </summary>
    Public strError As String                ' Global error description string
    ''' <summary>
    ''' String fields start as Nothing. The VB = operator treats Nothing as equal to "", but calling
    ''' a member such as Length on it throws NullReferenceException.
    ''' </summary>
    Dim strErrorLast As String                ' Last error description
    ''' <summary>
    ''' Short fields start at 0 and hold values from -32768 to 32767.
    ''' </summary>
    Dim shtErrorDetected As Short             ' Was there any error at all?
    ''' <summary>
    ''' Arrays declared without bounds are Nothing until ReDim runs, and indexing them before that
    ''' throws. ReDim Preserve can only resize the last dimension. For example, an array of (1, 9)
    ''' can grow to (1, 19), but not to (2, 9).
    ''' </summary>
    Dim strLanden(,) As String                ' A list with all countries
    ''' <summary>
    ''' Short starts at 0, so a value read before it is assigned is 0.
    ''' </summary>
    Dim shtPubVersieInstellingen As Short     ' Publish Settings version
    ''' <summary>
    ''' VB checks integer overflow by default, so incrementing this counter past 32767 raises
    ''' OverflowException instead of wrapping around.
    ''' </summary>
    Dim shtUsersCounter As Short              ' Counter for the array
    ''' <summary>
    ''' This is a Short, so it tops out at 32767, the same as the counter above.
    ''' </summary>
    Dim shtUsersMaxAantalSave As Short        ' Maximum value of users in the security file
    ''' <summary>
    ''' The same ReDim rules apply here. It is Nothing until allocated, and ReDim Preserve can only
    ''' grow the last dimension, so a layout of (column, row) is the one that can grow row by row.
    ''' </summary>
    Dim strUsersAndPass(,) As String          ' Array for username and password
    ''' <summary>
    ''' This Short starts at 0. A loop such as For i = 0 To MaxItemsArray - 1 runs zero times while
    ''' it is still 0.
    ''' </summary>
    Dim MaxItemsArray As Short                ' Contains the number of items in the array
    ' (Dim2) is the 2 -dimensional array
    Dim ArrayDim2(,) As Object                ' Array containing the mailboxes, KB, items and date
    ''' <summary>
    ''' This is Nothing until allocated, just like ArrayDim2. The two arrays are separate, so
    ''' allocating one leaves the other unchanged.
    ''' </summary>
    Dim RankResultArray(,) As Object          ' Filtered array (for dates)
    ''' <summary>
    ''' Boolean fields start as False, so the trigger reads as "not changed" until code sets it.
    ''' </summary>
    Dim blnChangedUserEmailAlias As Boolean   ' Trigger if user email addresses are changed
    ''' <summary>
    ''' Every element here is a String. If numbers are stored in it, they compare and sort as text,
    ''' so "9" sorts after "10", and 1,000 stored as "1000" sorts before 200 stored as "200".
    ''' </summary>
    Dim MergedArray(,) As String              ' Store the Get-Recipient results, compare and create the final used array

End Class
