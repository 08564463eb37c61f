''' <summary>
''' When the form loads, it creates a WebBrowser in code and points it at a download address. A
''' failure is reported through connecting's status label, not on this form.
''' </summary>
Public Class oledberrorform

    Private Sub oledberrorform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim browse As New WebBrowser
            browse.Navigate("https://files.example/download/AceDBDrivers.msi")
        Catch ex As System.Net.HttpListenerException
            connecting.connstatuslbl.Text = "An http errror occured"
        Catch ex As Exception
            connecting.connstatuslbl.Text = "Could not save file"
        End Try
    End Sub
End Class
