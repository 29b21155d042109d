''' <summary>
''' Shows the program's title and version, read from the assembly's information when the form loads,
''' and closes the form when OK is clicked.
''' </summary>
Public Class AboutMAir

    Private Sub AboutMAir_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'プログラム名とバージョンはアセンブリから読む
        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = "バージョン " & My.Application.Info.Version.ToString
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
