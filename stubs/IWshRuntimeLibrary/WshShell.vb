' Stand-in for Windows Script Host's shortcut objects (COM, not to be had here). Save writes the
' shortcut's fields as plain text to its path; it is not the Windows .lnk format.
Imports System.IO

Public Interface IWshShortcut
    Property TargetPath As String
    Property Description As String
    Property WorkingDirectory As String
    Sub Save()
End Interface

Public Class WshShell

    Public Function CreateShortcut(ByVal PathLink As String) As Object
        Return New WshShortcut(PathLink)
    End Function

    Private Class WshShortcut
        Implements IWshShortcut

        Private ReadOnly FullName As String

        Public Sub New(ByVal PathLink As String)
            FullName = PathLink
        End Sub

        Public Property TargetPath As String Implements IWshShortcut.TargetPath
        Public Property Description As String Implements IWshShortcut.Description
        Public Property WorkingDirectory As String Implements IWshShortcut.WorkingDirectory

        Public Sub Save() Implements IWshShortcut.Save
            Try
                File.WriteAllText(FullName, "TargetPath=" & TargetPath & vbLf & "WorkingDirectory=" & WorkingDirectory & vbLf & "Description=" & Description & vbLf)
            Catch ex As UnauthorizedAccessException
                ' The host reports a refused write as E_ACCESSDENIED.
                Throw New UnauthorizedAccessException("Access is denied. (E_ACCESSDENIED)", ex)
            End Try
        End Sub
    End Class

End Class
