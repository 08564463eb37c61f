Imports System.Security.Principal

Public Class canelevate

    ''' <summary>
    ''' True when the current user's identity is in the built-in Administrators role.
    ''' </summary>
    Public Shared Function IsRunningAsAdmin() As Boolean
        Dim principal As New WindowsPrincipal(WindowsIdentity.GetCurrent())
        Return principal.IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>
    ''' Decides in popupmessage_Load whether the administrator items stay in the Settings menu.
    ''' </summary>
    Public Shared Function CanElevateToAdmin() As Boolean
        Return IsRunningAsAdmin()
    End Function

End Class
