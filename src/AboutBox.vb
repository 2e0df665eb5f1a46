''' <summary>
''' Shows the program's title and version.
''' </summary>
Public Class AboutBox

    ''' <summary>
    ''' Runs on each load: borrows the main form's icon through its default instance, then fills
    ''' both labels.
    ''' </summary>
    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
        Label1.Text = "モバオク自動再出品ツール rembok"
        ' Version.ToString with no argument gives all four parts of the assembly version, for
        ' example 1.2.0.0.
        Label2.Text = "バージョン " & My.Application.Info.Version.ToString
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
