''' <summary>
''' Disposes the WebBrowser1 control when the form closes, releasing its resources.
''' </summary>
Public Class browser


    Private Sub browser_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        WebBrowser1.Dispose()
    End Sub
End Class
