Imports SCCMQuickLookup

Public Class StartAndOptionsTests

    <Fact>
    Public Sub StartOpensTheMainWindowBottomRightAtTheSavedSizeAndQuitSavesItsSize()
        ' The size is saved rather than only set, so the started program reads 900 by 400 from the
        ' stored settings.
        Settings.FormSize = New Size(900, 400)
        Settings.Save()
        Dim placed As Rectangle
        Dim isDefaultInstance As Boolean
        OnUiThread(Sub()
                       ' The timer ticks on this thread once the program's message loop runs. It
                       ' records where the window opened, resizes it, and quits, which ends the
                       ' loop so that the entry point's Invoke can return.
                       Dim check As New Windows.Forms.Timer() With {.Interval = 200}
                       AddHandler check.Tick, Sub()
                                                  check.Stop()
                                                  ' Exactly one Form1 must be open, and it must be the
                                                  ' default instance that MainForm returns.
                                                  Dim main As Form1 = Application.OpenForms.OfType(Of Form1)().Single()
                                                  isDefaultInstance = main Is MainForm
                                                  placed = main.Bounds
                                                  main.Size = New Size(1000, 450)
                                                  main.QuitToolStripMenuItem.PerformClick()
                                              End Sub
                       check.Start()
                       ' Runs the program's Main with no arguments on this thread, and it blocks
                       ' until Quit.
                       GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
                   End Sub)
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        Assert.True(isDefaultInstance)
        ' The window sits flush with the bottom-right corner: a 1920 by 1040 working area gives a
        ' left of 1020 and a top of 640.
        Assert.Equal(New Rectangle(area.Width - 900, area.Height - 400, 900, 400), placed)
        ' Reload reads the stored file, so 1000 by 450 passes only if Quit saved the new size.
        Settings.Reload()
        Assert.Equal(New Size(1000, 450), Settings.FormSize)
        ' A new thread gets a new default Form1, which must open at the saved 1000 by 450.
        OnUiThread(Sub()
                       MainForm.Show()
                       Assert.Equal(New Size(1000, 450), MainForm.Size)
                   End Sub)
    End Sub

    <Fact>
    Public Sub OptionsShowsTheSettingsAndWritesEachEditBack()
        ' UseServer saves the password as plain text, and the dialog must show it unchanged in its
        ' box.
        UseServer()
        OnUiThread(Sub()
                       MainForm.Show()
                       MainForm.OptionsToolStripMenuItem.PerformClick()
                       Dim dialog As Options = OptionsForm
                       Assert.True(dialog.Visible)
                       Assert.Equal({"localhost", "CM_P01", "sccmread", "S3cret!", Server.Port.ToString()},
                                    {dialog.tbx_sccm_server.Text, dialog.tbx_sccm_site.Text, dialog.tbx_sqlusername.Text, dialog.tbx_sqlpassword.Text, dialog.tbx_port.Text})
                       Assert.False(dialog.chc_wincred.Checked)
                       Assert.True(dialog.chc_useport.Checked)
                       ' Each edit must reach Settings with no OK press; the password comes back
                       ' through Options.UnprotectPassword, so it is stored in protected form.
                       dialog.tbx_sccm_server.Text = "dbhost"
                       dialog.tbx_sccm_site.Text = "CM_X02"
                       dialog.tbx_sqlusername.Text = "reader"
                       dialog.tbx_sqlpassword.Text = "pw"
                       dialog.tbx_port.Text = "1444"
                       Assert.Equal({"dbhost", "CM_X02", "reader", "pw", "1444"},
                                    {Settings.sccm_server, Settings.sccm_site, Settings.SQL_user, Options.UnprotectPassword(Settings.SQL_password), Settings.port_number})
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheCheckboxesEnableTheirBoxesAndSaveTheChoice()
        UseServer()
        OnUiThread(Sub()
                       MainForm.Show()
                       MainForm.OptionsToolStripMenuItem.PerformClick()
                       Dim dialog As Options = OptionsForm
                       Assert.True(dialog.tbx_sqlusername.Enabled AndAlso dialog.tbx_sqlpassword.Enabled AndAlso dialog.tbx_port.Enabled)
                       ' Windows credentials disable the username and password boxes, and
                       ' unticking the port checkbox disables the port box.
                       dialog.chc_wincred.Checked = True
                       dialog.chc_useport.Checked = False
                       Assert.False(dialog.tbx_sqlusername.Enabled OrElse dialog.tbx_sqlpassword.Enabled OrElse dialog.tbx_port.Enabled)
                       ' Reload shows that the checkbox choices were saved, not just set in
                       ' memory.
                       Settings.Reload()
                       Assert.True(Settings.UseWinCred)
                       Assert.False(Settings.UsePort)
                       ' The saved password is not the one typed in the box.
                       Assert.NotEqual(dialog.tbx_sqlpassword.Text, Settings.SQL_password)
                       dialog.chc_wincred.Checked = False
                       dialog.chc_useport.Checked = True
                       ' After unticking, only the username and port boxes are checked here.
                       Assert.True(dialog.tbx_sqlusername.Enabled AndAlso dialog.tbx_port.Enabled)
                       Settings.Reload()
                       Assert.False(Settings.UseWinCred)
                       Assert.True(Settings.UsePort)
                   End Sub)
    End Sub
End Class
