''' <summary>
''' A help form whose handlers close the dialog, open web pages or installer downloads in the
''' default browser, and write the machine-wide PowerShell execution policy to the registry.
''' </summary>
Public Class Help

    Private Sub btnHelpClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelpClose.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Passing a URL to Process.Start lets the shell open it in the default browser.
        System.Diagnostics.Process.Start("http://go.microsoft.com/fwlink/p/?linkid=236299")
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        System.Diagnostics.Process.Start("http://go.microsoft.com/fwlink/p/?linkid=236300")
    End Sub


    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' LinkLabel1 and LinkLabel4 download two installer packages, the second named for x64
        ' systems.
        System.Diagnostics.Process.Start("http://www.garrilia.nl/office365gui/AdministrationConfig-en.msi")
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        System.Diagnostics.Process.Start("http://www.garrilia.nl/office365gui/AdministrationConfig-en-x64.msi")
    End Sub

    Private Sub btnSetExecutionPolicy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetExecutionPolicy.Click
        Dim powershellKey As Microsoft.Win32.RegistryKey

        Try
            ' Writing under LocalMachine needs administrator rights, so without elevation this
            ' throws. If the key is absent, OpenSubKey returns Nothing and SetValue throws
            ' instead; both cases reach the catch and show the same prompt.
            powershellKey = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\PowerShell\1\ShellIds\Microsoft.PowerShell", True)
            ' Unrestricted lets scripts run without signature checks for this shell.
            powershellKey.SetValue("ExecutionPolicy", "Unrestricted")
            powershellKey.Close()
        Catch ex As Exception
            MessageBox.Show("Did you run this program as Administrator?", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
