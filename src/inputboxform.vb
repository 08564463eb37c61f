' Saves a new menu entry: the path and display name typed into the form become one row of the
' menuitems table in a database file under the user's Documents folder. After a successful insert,
' popupmessage reloads its menu and the form closes. Any exception is shown in a message box and
' leaves the form open. Cancel only hides the form.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Public Class inputboxform

    Dim HomePath As String

    Private Sub _inputbox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub _save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Enter, _save.Click
        Dim ConnString As String
        Dim dbConn
        Dim rs As IDataReader
        Dim oCmd As System.Data.IDbCommand
        Try
            Me.HomePath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ConnString = "provider=Microsoft.ACE.OLEDB.12.0; " & "data source=" & HomePath & "\RightClickItems.accdb;"
            dbConn = Nothing
            dbConn = New System.Data.OleDb.OleDbConnection(ConnString)

            If dbConn.State = ConnectionState.Open Then
                dbConn.Close()
            End If

            dbConn.Open()

            oCmd = dbConn.CreateCommand
            ' The ? placeholders are positional, so the parameters must be added path first, then
            ' name, or the two columns would swap.
            oCmd.CommandText = "Insert into menuitems (path,ShowName) Values(?,?)"
            Dim pathParam As IDbDataParameter = oCmd.CreateParameter()
            pathParam.Value = _filepath.Text
            oCmd.Parameters.Add(pathParam)
            Dim nameParam As IDbDataParameter = oCmd.CreateParameter()
            nameParam.Value = Showname.Text
            oCmd.Parameters.Add(nameParam)
            rs = oCmd.ExecuteReader

            dbConn.Close()

            ' Reached only if the insert succeeded, since any exception jumps straight to Catch.
            popupmessage.loadtomenu()
            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs on success and failure alike; closing an already closed OleDbConnection is
            ' allowed.
            If dbConn IsNot Nothing Then dbConn.Close()
        End Try
    End Sub

    Private Sub _cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cancel.Click
        Me.Hide()
    End Sub

End Class
