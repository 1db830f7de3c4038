''' <summary>
''' Product name, version, copyright and description, and the latest version when the update check
''' has found one that differs from this one.
''' </summary>
Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.ProductName
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = "Version " & Application.ProductVersion
        LabelCopyright.Text = My.Application.Info.Copyright
        LabelDescription.Text = My.Application.Info.Description
        If Updater.isUpdatePending() Then
            LabelLatestVersion.Text = "Latest version: " & Updater.GetInstance().getLatestVersion()
        End If
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
