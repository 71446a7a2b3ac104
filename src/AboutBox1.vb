Public NotInheritable Class AboutBox1

    ' Shows the program's title, version, copyright and description from its assembly information.
    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = String.Format("About {0}", My.Application.Info.Title)
        Me.LabelTitle.Text = My.Application.Info.Title
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelDescription.Text = My.Application.Info.Description
    End Sub

End Class
