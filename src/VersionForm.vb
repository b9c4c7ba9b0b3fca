''' <summary>
''' バージョン情報（アセンブリのバージョン）を表示します。
''' </summary>
Public Class VersionForm

    Private Sub VersionForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "バージョン情報"
        With My.Application.Info.Version
            VersionLabel.Text = APPNAME & "  Ver." & .Major & "." & .Minor & "." & .Build & "." & .Revision
        End With
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
