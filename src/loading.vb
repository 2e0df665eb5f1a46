''' <summary>
''' Small borderless window shown while the site's pages load; the callers place it, show it and
''' close it.
''' </summary>
Public Class loading

    Private Sub loading_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Form1.Icon
    End Sub

End Class
