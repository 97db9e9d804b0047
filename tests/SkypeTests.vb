Imports System.IO
Imports SCCMQuickLookup

Public Class SkypeTests
    ''' <summary>
    ''' One file shared by all tests in this class; each test points LYNC_CALLS_FILE at it and
    ''' appends one caller per line, and nothing clears it, so lines from earlier tests stay in it.
    ''' </summary>
    Private Shared ReadOnly Calls As String = Path.GetTempFileName()

    ' Opens Options > Features and ticks Enable, as a user does.
    Private Shared Function Enable() As Options
        ' The Options dialog is opened from the shown main form, and Enable runs inside
        ' OnUiThread, so each test gets fresh default instances of both forms.
        MainForm.Show()
        MainForm.OptionsToolStripMenuItem.PerformClick()
        Dim dialog As Options = OptionsForm
        dialog.tab_options.SelectedTab = dialog.TabPage1
        dialog.chc_s4bintegration.Checked = True
        Return dialog
    End Function

    <Fact>
    Public Sub AnIncomingSipCallShowsTheCallersMachinesUntilTheIntegrationIsDisabled()
        ' UseServer saves the correct SQL login, so the first call's lookup can reach the server
        ' and fill the grid.
        UseServer()
        Environment.SetEnvironmentVariable("LYNC_CALLS_FILE", Calls)
        OnUiThread(Sub()
                       Dim dialog As Options = Enable()
                       Assert.True(Form1.S4BEnabled)
                       File.AppendAllText(Calls, "sip:jdoe@corp.example" & vbLf)
                       ' EndsWith skips the bracketed prefix of the status text, and WaitFor pumps
                       ' this thread's messages for up to ten seconds so that the appended call
                       ' can be handled.
                       Assert.True(WaitFor(Function() MainForm.ToolStripStatusLabel1.Text.EndsWith("] Loading of data for the user 'jdoe' done.")))
                       ' These are jdoe's two machines, and Hostnames sorts them, so the grid's
                       ' own order does not matter.
                       Assert.Equal({"LT003", "PC001"}, Hostnames(MainForm.dgv_PCobjs))
                       ' The password is changed only in memory and is not saved, so the next
                       ' lookup logs in with it and fails.
                       Settings.SQL_password = "wrong"
                       ' The failed lookup must show exactly one message box, and MessageBoxesOf
                       ' closes it so that the wait is not blocked.
                       Assert.Single(MessageBoxesOf(Sub()
                                                        File.AppendAllText(Calls, "sip:asmith@corp.example" & vbLf)
                                                        Assert.True(WaitFor(Function() MainForm.ToolStripStatusLabel1.Text.EndsWith("] [ERROR] Loading of data for the user 'asmith' failed.")))
                                                    End Sub))
                       dialog.chc_s4bintegration.Checked = False
                       Assert.False(Form1.S4BEnabled)
                       File.AppendAllText(Calls, "sip:asmith@corp.example" & vbLf)
                       ' After unticking, the short two-second wait must time out with no more
                       ' than two rows, which shows that the third call was ignored.
                       Assert.False(WaitFor(Function() MainForm.dgv_PCobjs.Rows.Count > 2, 2))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ATelCallFindsNoUserAndAConversationWithNoCallerChangesNothing()
        UseServer()
        Environment.SetEnvironmentVariable("LYNC_CALLS_FILE", Calls)
        OnUiThread(Sub()
                       Dim dialog As Options = Enable()
                       ' The leading line feed adds an empty line, a conversation with no caller,
                       ' ahead of a tel: URI that matches no user, and neither may fill the grid.
                       File.AppendAllText(Calls, vbLf & "tel:+4512345678" & vbLf)
                       Assert.True(WaitFor(Function() MainForm.ToolStripStatusLabel1.Text.EndsWith("] No user found for the incomming caller in Skype.")))
                       Assert.Equal(0, MainForm.dgv_PCobjs.Rows.Count)
                       dialog.chc_s4bintegration.Checked = False
                   End Sub)
    End Sub

    <Fact>
    Public Sub EnablingWithoutARunningClientSaysSkypeMustBeRunning()
        ' With no calls file set, the client counts as not running, so ticking the box must be
        ' undone and the warning label shown.
        Environment.SetEnvironmentVariable("LYNC_CALLS_FILE", Nothing)
        OnUiThread(Sub()
                       Dim dialog As Options = Enable()
                       Assert.False(dialog.chc_s4bintegration.Checked)
                       Assert.True(dialog.lbl_s4bmustberunning.Visible)
                       Assert.False(Form1.S4BEnabled)
                   End Sub)
    End Sub
End Class
