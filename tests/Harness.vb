Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports SCCMQuickLookup
Imports SqlServerStandIn

' The forms share the program's settings and default instances, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What the tests share: the SQL Server stand-in, the program's default forms on a UI thread of
' the test's own, and a closer for the message boxes that the program shows.
Module Harness
    Public ReadOnly Server As New TdsServer(0, "CM_P01", "sccmread", "S3cret!")

    Public ReadOnly Property Settings As SCCMQuickLookup.My.MySettings
        Get
            Return SCCMQuickLookup.My.MySettings.Default
        End Get
    End Property

    ' The default instances that the program's own code reaches as Form1 and Options.
    Public ReadOnly Property MainForm As Form1
        Get
            Return SCCMQuickLookup.My.MyProject.Forms.Form1
        End Get
    End Property

    Public ReadOnly Property OptionsForm As Options
        Get
            Return SCCMQuickLookup.My.MyProject.Forms.Options
        End Get
    End Property

    ' Points the settings at the stand-in with a SQL login, as a user does in the Options dialog.
    Public Sub UseServer(Optional port As Integer = 0)
        Settings.sccm_server = "localhost"
        Settings.sccm_site = "CM_P01"
        Settings.SQL_user = "sccmread"
        Settings.SQL_password = "S3cret!"
        Settings.UseWinCred = False
        Settings.UsePort = True
        Settings.port_number = If(port = 0, Server.Port, port).ToString()
        ' Saved, as the dialog saves them: Form1's first load in a process upgrades and reloads them.
        Settings.Save()
    End Sub

    ' Runs the work on a new thread, as the program's UI thread: the default forms belong to the
    ' thread that creates them, so each test starts with new ones.
    Public Sub OnUiThread(work As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     work()
                                 Catch ex As Exception
                                     failure = ExceptionDispatchInfo.Capture(ex)
                                 Finally
                                     For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                         open.Dispose()
                                     Next
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        If Not ui.Join(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("The UI thread still runs after a minute.")
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ' Runs the work and closes each message box that it shows; returns their texts.
    Public Function MessageBoxesOf(work As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim closer As New Windows.Forms.Timer() With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                                        texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            work()
        Finally
            closer.Dispose()
        End Try
        Return texts
    End Function

    ' Lets the UI thread handle its messages until the condition holds or the seconds pass.
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < deadline
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ' The hostnames that the grid shows, sorted.
    Public Function Hostnames(grid As DataGridView) As String()
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Hostname").Value)).OrderBy(Function(h) h).ToArray()
    End Function

    ' A click on a column header as Mono's grid reports it, with the point inside the header cell.
    Public Sub ClickHeader(grid As DataGridView, column As String, button As MouseButtons, x As Integer, y As Integer)
        Dim args As New DataGridViewCellMouseEventArgs(grid.Columns(column).Index, -1, x, y, New MouseEventArgs(button, 1, x, y, 0))
        GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {args})
    End Sub

    ' The objects that listen to the grid's header clicks.
    Public Function HeaderClickListeners(grid As DataGridView) As IEnumerable(Of Object)
        Dim key As Object = GetType(DataGridView).GetField("ColumnHeaderMouseClickEvent", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim events As EventHandlerList = CType(GetType(Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(grid), EventHandlerList)
        Return events(key).GetInvocationList().Select(Function(handler) handler.Target)
    End Function

    ' The first private field of the given type that the owner holds.
    Public Function FieldOf(Of T)(owner As Object) As T
        Return CType(owner.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).First(Function(f) GetType(T).IsAssignableFrom(f.FieldType)).GetValue(owner), T)
    End Function
End Module
