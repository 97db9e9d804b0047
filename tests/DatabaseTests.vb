Imports System.Net
Imports System.Net.Sockets
Imports SCCMQuickLookup

Public Class DatabaseTests

    ''' <summary>
    ''' Each call runs one search the way a user would: it types into the search box and raises the
    ''' load button's Click through PerformClick.
    ''' </summary>
    Private Shared Sub Search(text As String)
        MainForm.tbx_initialer.Text = text
        MainForm.btn_loadObjs.PerformClick()
    End Sub

    <Fact>
    Public Sub ASearchFillsEveryColumnAndTheNextSearchAddsItsRows()
        UseServer()
        OnUiThread(Sub()
                       MainForm.Show()
                       Dim statuses As New List(Of String)
                       AddHandler MainForm.ToolStripStatusLabel1.TextChanged, Sub() statuses.Add(MainForm.ToolStripStatusLabel1.Text)
                       Search("jdoe")
                       Dim grid As DataGridView = MainForm.dgv_PCobjs
                       Assert.Equal({"LT003", "PC001"}, Hostnames(grid))
                       For Each row As DataGridViewRow In grid.Rows
                           Assert.All(row.Cells.Cast(Of DataGridViewCell)(), Sub(cell) Assert.False(String.IsNullOrEmpty(Convert.ToString(cell.Value))))
                       Next
                       Assert.Equal("CN=John Doe,OU=Users,DC=corp,DC=example", grid.Rows(0).Cells("DistinguishedName").Value)
                       ' The handler was added before the search, so it catches every status
                       ' change: exactly one loading text and then one done text.
                       Assert.Equal(2, statuses.Count)
                       Assert.EndsWith("] Loading data please wait..", statuses(0))
                       Assert.EndsWith("] Loading done", statuses(1))
                       ' The second search adds LT004 to the two rows already shown instead of
                       ' replacing them, so results build up from one search to the next.
                       Search("lt004")
                       Assert.Equal({"LT003", "LT004", "PC001"}, Hostnames(grid))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ASearchMatchesPartOfAUserNameWithApostrophesButOnlyAWholeHostname()
        UseServer()
        OnUiThread(Sub()
                       MainForm.Show()
                       Search("d'arc")
                       Assert.Equal({"LT004"}, Hostnames(MainForm.dgv_PCobjs))
                       ' Worked case: "PC00" is only part of the hostnames PC001 and PC002, so it
                       ' adds no row. "smith" then adds PC002, which leaves LT004 and PC002 in the
                       ' grid.
                       Search("PC00")
                       Search("smith")
                       Assert.Equal({"LT004", "PC002"}, Hostnames(MainForm.dgv_PCobjs))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ASearchWithTheServerDownShowsTheErrorAndEnablesTheButtonAgain()
        ' Binding to port 0 lets the system choose a free port. Stopping the listener after
        ' reading that port leaves a port where nothing listens, so the search's connection is
        ' refused.
        Dim closed As New TcpListener(IPAddress.Loopback, 0)
        closed.Start()
        UseServer(CType(closed.LocalEndpoint, IPEndPoint).Port)
        closed.Stop()
        OnUiThread(Sub()
                       MainForm.Show()
                       Dim shown As List(Of String) = MessageBoxesOf(Sub() Search("jdoe"))
                       Assert.Single(shown)
                       Assert.True(MainForm.btn_loadObjs.Enabled)
                       Assert.EndsWith("] [ERROR] Loading failed", MainForm.ToolStripStatusLabel1.Text)
                       Assert.Equal(0, MainForm.dgv_PCobjs.Rows.Count)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ClearGridEmptiesTheGridAndKeepsTheTableForTheNextSearch()
        UseServer()
        OnUiThread(Sub()
                       MainForm.Show()
                       MainForm.btn_cleargrid.PerformClick()
                       Assert.EndsWith("] No data bound.", MainForm.ToolStripStatusLabel1.Text)
                       Search("jdoe")
                       ' The first search's table is kept so the later Same check can prove that
                       ' clearing empties the grid without replacing the data source.
                       Dim table As Object = MainForm.bindingSource1.DataSource
                       MainForm.btn_cleargrid.PerformClick()
                       Assert.Equal(0, MainForm.dgv_PCobjs.Rows.Count)
                       Search("smith")
                       Assert.Same(table, MainForm.bindingSource1.DataSource)
                       ' Only smith's row comes back, so clearing also dropped jdoe's earlier rows
                       ' from the kept table.
                       Assert.Equal({"PC002"}, Hostnames(MainForm.dgv_PCobjs))
                   End Sub)
    End Sub

    <Fact>
    Public Sub TestConnectionReportsSuccessARefusedLoginAndAnUnknownServer()
        ' Opens the options dialog through the menu, optionally overwrites one text box, and
        ' presses the test button. It returns the dialog so each case can read the dialog's button
        ' and label afterwards.
        Dim test = Function(box As Func(Of Options, TextBox), text As String) As Options
                       Dim dialog As Options = OptionsForm
                       MainForm.OptionsToolStripMenuItem.PerformClick()
                       If box IsNot Nothing Then box(dialog).Text = text
                       dialog.btn_testconn.PerformClick()
                       Return dialog
                   End Function
        UseServer()
        OnUiThread(Sub()
                       Dim dialog As Options = test(Nothing, Nothing)
                       Assert.Equal("Success", dialog.btn_testconn.Text)
                       Assert.False(dialog.btn_testconn.Enabled)
                   End Sub)
        OnUiThread(Sub()
                       Dim dialog As Options = Nothing
                       Dim shown As List(Of String) = MessageBoxesOf(Sub() dialog = test(Function(d) d.tbx_sqlpassword, "wrong"))
                       Assert.StartsWith("Login failed for user 'sccmread'.", shown.Single())
                       Assert.Equal("Failed", dialog.lbl_SCCMtest.Text)
                   End Sub)
        OnUiThread(Sub()
                       ' A name that never resolves fails before any login. The label reports the
                       ' ping failure and the button keeps its original caption.
                       Dim dialog As Options = test(Function(d) d.tbx_sccm_server, "no-such-host.invalid")
                       Assert.Equal("Failed to ping server", dialog.lbl_SCCMtest.Text)
                       Assert.Equal("Test connection", dialog.btn_testconn.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub WindowsCredentialsBuildATrustedConnectionWithOrWithoutThePort()
        UseServer()
        Settings.UseWinCred = True
        OnUiThread(Sub()
                       Dim connection = Function() MainForm.dataAdapter.SelectCommand.Connection.ConnectionString
                       ' Each GetData call is expected to show one message box. The check is on
                       ' the connection string it built: the port follows the server name after a
                       ' comma while UsePort is set, and is left out once it is cleared.
                       Assert.Single(MessageBoxesOf(Sub() MainForm.GetData("SELECT 1", True, True, False)))
                       Assert.Equal("Server=localhost," & Server.Port & ";Database=CM_P01;trusted_connection=True", connection())
                       Settings.UsePort = False
                       Assert.Single(MessageBoxesOf(Sub() MainForm.GetData("SELECT 1", True, False, False)))
                       Assert.Equal("Server=localhost;Database=CM_P01;trusted_connection=True", connection())
                   End Sub)
    End Sub

    <Fact>
    Public Sub IsDestinationReachableTellsLocalhostFromANameThatDoesNotResolve()
        OnUiThread(Sub()
                       ' The name under the reserved .invalid domain never resolves, so it must
                       ' count as unreachable, while localhost counts as reachable.
                       Assert.True(CBool(MainForm.IsDestinationReachable("localhost")))
                       Assert.False(CBool(MainForm.IsDestinationReachable("no-such-host.invalid")))
                   End Sub)
    End Sub
End Class
