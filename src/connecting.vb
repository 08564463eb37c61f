' A yes/no dialog: yes calls popupmessage.DownloadFile, and no closes the form.
Imports System.Net.WebClient

Public Class connecting


    Private Sub connecting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub yesbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yesbtn.Click
        ' The dialog is not closed here, so it stays open after this call returns.
        popupmessage.DownloadFile()
    End Sub


    Private Sub nobtn_Click(sender As Object, e As EventArgs) Handles nobtn.Click
        Me.Close()
    End Sub
End Class
