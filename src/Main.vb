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
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Dim strOffice365Script As String               ' This is the PowerShell script we're going to build
    Dim MyStringBuilder As System.Text.StringBuilder  ' This is a Stringbuilder
    Public strError As String                ' Global error description string
    Dim strErrorLast As String                ' Last error description
    Dim shtErrorDetected As Short             ' Was there any error at all?
    Dim strLanden(,) As String                ' A list with all countries
    Dim shtPubVersieInstellingen As Short     ' Publish Settings version
    Dim shtUsersCounter As Short              ' Counter for the array
    Dim shtUsersMaxAantalSave As Short        ' Maximum value of users in the security file
    Dim strUsersAndPass(,) As String          ' Array for username and password
    Dim MaxItemsArray As Short                ' Contains the number of items in the array
    ' (Dim2) is the 2 -dimensional array
    Dim ArrayDim2(,) As Object                ' Array containing the mailboxes, KB, items and date
    Dim RankResultArray(,) As Object          ' Filtered array (for dates)
    Dim blnChangedUserEmailAlias As Boolean   ' Trigger if user email addresses are changed
    Dim MergedArray(,) As String              ' Store the Get-Recipient results, compare and create the final used array

End Class
