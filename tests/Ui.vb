Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts RightClick once for all tests through its own Sub Main, on a UI thread of its own, runs the
' tests' steps on that thread and answers the modal dialogs the program opens.
Friend Module Ui

    ''' <summary>The texts of the message boxes answered so far.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>How the next dialogs are answered: a DialogResult for a message box, a file name
    ''' for a file dialog (Nothing cancels it). With none queued: OK, and Cancel.</summary>
    Public ReadOnly Answers As New Queue(Of Object)
    ''' <summary>The texts of the message boxes the program showed while it started.</summary>
    Public StartMessages As String()

    Private Marshal As Form
    Private ReadOnly Loaded As New ManualResetEvent(False)
    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ''' <summary>The program's forms; only on the UI thread (inside Run).</summary>
    Public ReadOnly Property Forms As Global.RightClick.My.MyProject.MyForms
        Get
            Return Global.RightClick.My.MyProject.Forms
        End Get
    End Property

    Public Function Run(Of T)(ByVal steps As Func(Of T)) As T
        SyncLock Messages
            If Marshal Is Nothing Then Start()
        End SyncLock
        Return CType(Marshal.Invoke(steps), T)
    End Function

    Public Sub Run(ByVal steps As Action)
        Run(Function()
                steps()
                Return True
            End Function)
    End Sub

    Private Sub Start()
        Dim thread As New Thread(
            Sub()
                Marshal = New Form()
                Dim handle As IntPtr = Marshal.Handle
                Dim closer As New Windows.Forms.Timer With {.Interval = 100}
                AddHandler closer.Tick, AddressOf AnswerDialogs
                closer.Start()
                AddHandler Forms.popupmessage.Load, Sub() Loaded.Set()
                ' As the program starts: its Sub Main, which also makes it the entry assembly.
                AppDomain.CurrentDomain.ExecuteAssembly(GetType(popupmessage).Assembly.Location)
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        Loaded.WaitOne(60000)
        StartMessages = Run(Function() Messages.ToArray())
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToArray()
            Dim kind As Type = open.GetType()
            If kind.Name = "MessageBoxForm" Then
                Messages.Add(CStr(kind.GetField("msgbox_text", Hidden).GetValue(open)))
                open.DialogResult = If(Answers.Count > 0, CType(Answers.Dequeue(), DialogResult), DialogResult.OK)
            ElseIf kind.Name = "DialogForm" Then
                Dim dialog As Object = kind.GetField("owner", Hidden).GetValue(open)
                Dim fileName As Object = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
                If fileName Is Nothing Then
                    Field(Of Button)(dialog, "cancelButton").PerformClick()
                Else
                    Field(Of ComboBox)(dialog, "fileNameComboBox").Text = CStr(fileName)
                    Field(Of Button)(dialog, "openSaveButton").PerformClick()
                End If
            End If
        Next
    End Sub

    Private Function Field(Of T)(ByVal owner As Object, ByVal name As String) As T
        Return CType(GetType(FileDialog).GetField(name, Hidden).GetValue(owner), T)
    End Function

    ''' <summary>Calls a non-public handler of the main form, as its event would.</summary>
    Public Sub Raise(ByVal handler As String, ByVal e As EventArgs)
        GetType(popupmessage).GetMethod(handler, Hidden).Invoke(Forms.popupmessage, {Forms.popupmessage, e})
    End Sub

    ''' <summary>The ShowNames stored in the user's item store.</summary>
    Public Function StoredNames() As List(Of String)
        Dim names As New List(Of String)
        Using conn As New SqliteConnection("Data Source=" & Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "RightClickItems.accdb"))
            conn.Open()
            Using cmd As New SqliteCommand("SELECT ShowName FROM menuitems", conn), reader = cmd.ExecuteReader()
                While reader.Read()
                    names.Add(reader.GetString(0))
                End While
            End Using
        End Using
        Return names
    End Function

    ''' <summary>Waits up to 5 s for a condition and returns whether it came true.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 50
            If condition() Then Return True
            Thread.Sleep(100)
        Next
        Return condition()
    End Function

    ''' <summary>The lines the stand-ins in stubs/bin wrote, waiting up to 5 s for a count of them.</summary>
    Public Function StubLog(ByVal count As Integer) As String()
        Dim file As String = Environment.GetEnvironmentVariable("STUB_LOG")
        Dim lines As Func(Of String()) = Function() If(System.IO.File.Exists(file), System.IO.File.ReadAllLines(file), New String() {})
        WaitFor(Function() lines().Length >= count)
        Return lines()
    End Function

End Module
