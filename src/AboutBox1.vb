''' <summary>
''' Fills an About dialog from the assembly's metadata when the form loads, closes it when OK is
''' clicked, and opens the fixed web address when the link label is clicked. The label's text and
''' the link target are separate literals, so changing one means changing the other.
''' </summary>
Public NotInheritable Class AboutBox1
    
    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        ' With no title attribute set, the assembly name without its extension is used, so the
        ' caption never reads just "About ".
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else

            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Me.Text = String.Format("About {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.

        LabelProductName.Text = My.Application.Info.ProductName
        ' Version.ToString gives all four parts, for example 1.2.0.0.
        LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)

        LabelCopyright.Text = My.Application.Info.Copyright
        LabelCompanyName.Text = My.Application.Info.CompanyName

        LabelPhoneNumber.Text = "+31 (0)10 5550100"
        LabelWebsite.Text = "http://www.vendor.example"
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub LabelWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LabelWebsite.LinkClicked
        Process.Start("http://www.vendor.example")
    End Sub
End Class
