' Stand-in for the browser engine (not a real browser): the plain view of a page, shown inside
' the WebBrowser control. It shows the title, address and text of the page with each form field
' as "name: value", and above it a button for each submit control of the page, which submits its
' form (above, as the window's own status strip may cover the bottom of the control).
Namespace Mono.WebKit

    Friend Class PageView
        Inherits WF.Panel

        Private ReadOnly page As New WF.TextBox()
        Private ReadOnly buttons As New WF.FlowLayoutPanel()
        Private shown As Doc

        Friend Sub New()
            page.Multiline = True
            page.ReadOnly = True
            page.WordWrap = True
            page.ScrollBars = WF.ScrollBars.Vertical
            page.BackColor = Drawing.SystemColors.Window
            page.Dock = WF.DockStyle.Fill
            buttons.Dock = WF.DockStyle.Top
            buttons.AutoSize = True
            buttons.AutoSizeMode = WF.AutoSizeMode.GrowAndShrink
            buttons.WrapContents = True
            Controls.Add(page)
            Controls.Add(buttons)
        End Sub

        Friend Sub ShowPage(d As Doc)
            page.Text = d.TitleText & vbCrLf & d.Address & vbCrLf & New String("-"c, 40) & vbCrLf &
                        TextOut.Extract(d.BodyElem, True)
            If d Is shown Then Return
            shown = d
            For Each c As WF.Control In buttons.Controls.Cast(Of WF.Control)().ToList()
                c.Dispose()
            Next
            buttons.Controls.Clear()
            For Each e As Elem In d.AllElements().Where(Function(x) x.IsSubmitControl)
                Dim target As Elem = e
                Dim label As String = If(e.Tag = "button", TextOut.Collapse(HtmlEntity.DeEntitize(e.Node.InnerText)).Trim(),
                                         If(e.Attr("value"), If(e.Attr("alt"), "送信")))
                Dim b As New WF.Button()
                b.Text = If(label = "", "送信", label)
                b.AutoSize = True
                AddHandler b.Click, Sub(sender As Object, args As EventArgs) d.ClickOn(target)
                buttons.Controls.Add(b)
            Next
            buttons.Visible = buttons.Controls.Count > 0
        End Sub

    End Class

End Namespace
