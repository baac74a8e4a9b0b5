Public Class BrowserWindow

    Private Sub BrowserWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim pnt As New Point
        pnt.X = Me.Left
        ' Keeps the current horizontal position but pins the window ten pixels below the top of
        ' the screen.
        pnt.Y = 10
        Me.Location = pnt
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        ' Force a scroll ten pixels since the information presented to the user is exactly at Top when presented, if it is the current server settings.htm file.
        If InStr(LCase(WebBrowser1.Document.Url.ToString), "server settings.htm") > 0 Then
            WebBrowser1.Document.Body.ScrollTop = WebBrowser1.Document.Body.ScrollTop - 10
        End If
    End Sub
End Class
