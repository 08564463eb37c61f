''' <summary>
''' Keeps a small always-on-top form at the bottom-left corner of the primary screen, and makes any
''' click on the tray icon open its context menu.
''' </summary>
Public Class AddOnTop

    Private Sub AddOnTop_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim desktopwidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim desktopheight As Integer = Screen.PrimaryScreen.Bounds.Height
        Me.Size = New Size(40, 90)
        ' The form is 90 pixels high, so on a 1080-pixel screen its top sits at 1040 and only 40
        ' pixels show above the bottom edge.
        Me.Location = New Point(0, desktopheight - 40)
        Me.TopMost = True
    End Sub

    Private Sub AddOnTop_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown

    End Sub

    Private Sub NotifyIcon1_MouseClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseClick
        Dim methodinfo As Reflection.MethodInfo
        'Is a private method in .NET. So gets the method by request.
        methodinfo = GetType(NotifyIcon).GetMethod("ShowContextMenu", Reflection.BindingFlags.Instance + Reflection.BindingFlags.NonPublic)
        ' It runs for every mouse button, so a left click also opens the menu.
        methodinfo.Invoke(NotifyIcon1, Nothing)
    End Sub

    Private Sub AddOnTop_MouseClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseClick

    End Sub

End Class
