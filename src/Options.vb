''' <summary>
''' Edits connection and integration settings in a dialog whose text boxes mirror My.Settings one to
''' one. Each box is reached through a GetSet property, and its TextChanged handler copies the box
''' back into its setting on every keystroke; the SQL password goes through ProtectPassword on the
''' way in and UnprotectPassword on the way out. The credential and port check boxes enable or lock
''' their boxes and call My.Settings.Save, which also persists whatever the text handlers have
''' written. A test button pings the server and then asks Form1.GetData to run a query, and a third
''' check box drives Form1.ToggleS4B and Form1.S4BEnabled.
''' </summary>
Public Class Options
    ''' <summary>
    ''' Setting the GetSet properties raises each box's TextChanged, which writes the same value
    ''' straight back into My.Settings (the password encrypted again), so loading changes no value.
    ''' </summary>
    Private Sub Options_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Centres over Form1's client area before any values are loaded.
        CenterForm(Me, Form1)
        'Load Server/Site settings
        GetSetSCCMServer = My.Settings.sccm_server
        GetSetSCCMsite = My.Settings.sccm_site
        GetSetSQLUserName = My.Settings.SQL_user
        GetSetSQLPassword = UnprotectPassword(My.Settings.SQL_password)
        GetSetPort = My.Settings.port_number
        ' If this or either of the next two assignments changes a box's state, its CheckedChanged
        ' handler runs too: for S4B that calls Form1.ToggleS4B with the new state, and for the
        ' other two it saves settings.
        chc_s4bintegration.Checked = Form1.S4BEnabled
        chc_wincred.Checked = My.Settings.UseWinCred
        chc_useport.Checked = My.Settings.UsePort
        ' Called directly because CheckedChanged does not fire when the loaded value equals the
        ' box's current state, yet the text boxes must still match it.
        SQLInfoLoad()
        PortInfoLoad()
    End Sub

    ''' <summary>
    ''' Places frm in the middle of parent's client area in screen coordinates, or of the working
    ''' area of the screen holding frm's current location when no parent is given. Integer division
    ''' keeps whole pixels: an area at Left 100 and 800 wide with a 300-wide form gives x = 100 +
    ''' 500 \ 2 = 350; a form larger than the area gets a negative offset and overhangs both edges.
    ''' </summary>
    Public Shared Sub CenterForm(frm As Form, Optional parent As Form = Nothing)
        Dim area As Rectangle
        If parent IsNot Nothing Then
            area = parent.RectangleToScreen(parent.ClientRectangle)
        Else
            area = Screen.FromPoint(frm.Location).WorkingArea
        End If
        Dim x As Integer = area.Left + (area.Width - frm.Width) \ 2
        Dim y As Integer = area.Top + (area.Height - frm.Height) \ 2
        frm.Location = New Point(x, y)
    End Sub

    Private Sub tab_options_DrawItem(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles tab_options.DrawItem
        Dim tp As TabControl = CType(sender, TabControl)
        Dim g As Graphics = e.Graphics
        Dim s As String = tp.TabPages(e.Index).Text
        Dim sz As SizeF = g.MeasureString(s, tp.Font)
        ' The sum is a Single, rounded on assignment to Integer: Top 2, Height 20 and text height
        ' 15 give 4.5, which rounds to 4.
        Dim y As Integer = e.Bounds.Top + _
            (e.Bounds.Height - sz.Height) / 2
        ' Text starts 6 pixels in from the tab's left edge rather than being centred horizontally.
        Dim x As Integer = e.Bounds.Left + 6
        g.DrawString(s, tp.Font, Brushes.Black, x, y)
    End Sub

    Private Sub chc_wincred_CheckedChanged(sender As Object, e As EventArgs) Handles chc_wincred.CheckedChanged
        ' The boxes are updated before the choice is saved; Save also writes any text already
        ' copied into My.Settings by the TextChanged handlers.
        SQLInfoLoad()
        My.Settings.UseWinCred = chc_wincred.Checked
        My.Settings.Save()
    End Sub

    Private Sub SQLInfoLoad()
        ' With Windows credentials chosen, both boxes are locked and greyed, but their saved
        ' values stay in My.Settings.
        If chc_wincred.Checked = True Then
            tbx_sqlusername.ReadOnly = True
            tbx_sqlusername.Enabled = False
            tbx_sqlpassword.ReadOnly = True
            tbx_sqlpassword.Enabled = False
        Else
            tbx_sqlusername.ReadOnly = False
            tbx_sqlusername.Enabled = True
            tbx_sqlpassword.ReadOnly = False
            tbx_sqlpassword.Enabled = True
        End If
    End Sub

    Private Sub chc_useport_CheckedChanged(sender As Object, e As EventArgs) Handles chc_useport.CheckedChanged
        PortInfoLoad()
        My.Settings.UsePort = chc_useport.Checked
        My.Settings.Save()
    End Sub

    Private Sub PortInfoLoad()
        ' Opposite sense to the credential boxes: the port box is editable only while its check
        ' box is checked.
        If chc_useport.Checked = True Then
            tbx_port.ReadOnly = False
            tbx_port.Enabled = True
        Else
            tbx_port.ReadOnly = True
            tbx_port.Enabled = False
        End If
    End Sub

    Private Sub tbx_port_TextChanged(sender As Object, e As EventArgs) Handles tbx_port.TextChanged
        ' The port text is copied as typed, with no numeric check here.
        My.Settings.port_number = GetSetPort
    End Sub

    ''' <summary>
    ''' Typed as Object, so the setter converts whatever it is given to the box's String text, and
    ''' the getter returns the box's current text.
    ''' </summary>
    Public Property GetSetPort() As Object
        Get
            GetSetPort = tbx_port.Text
        End Get
        Set(ByVal value As Object)
            tbx_port.Text = value
        End Set
    End Property

    Private Sub tbx_sqlusername_TextChanged(sender As Object, e As EventArgs) Handles tbx_sqlusername.TextChanged
        My.Settings.SQL_user = GetSetSQLUserName
    End Sub

    Public Property GetSetSQLUserName() As Object
        Get
            GetSetSQLUserName = tbx_sqlusername.Text
        End Get
        Set(ByVal value As Object)
            tbx_sqlusername.Text = value
        End Set
    End Property

    Private Sub tbx_sqlpassword_TextChanged(sender As Object, e As EventArgs) Handles tbx_sqlpassword.TextChanged
        ' Each change re-encrypts the whole box text, so the setting never holds the typed
        ' password in plain form.
        My.Settings.SQL_password = ProtectPassword(GetSetSQLPassword)
    End Sub

    ' The password is stored encrypted for the current user (DPAPI), so the settings file does not
    ' show it.
    Public Shared Function ProtectPassword(ByVal password As String) As String
        Return Convert.ToBase64String(ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(password), Nothing, DataProtectionScope.CurrentUser))
    End Function

    ''' <summary>
    ''' Because the scope is CurrentUser, a value saved by another Windows user fails to decrypt,
    ''' lands in the catch, and its Base64 text is returned and shown in the box.
    ''' </summary>
    Public Shared Function UnprotectPassword(ByVal stored As String) As String
        Try
            Return System.Text.Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(stored), Nothing, DataProtectionScope.CurrentUser))
        Catch ex As Exception
            ' The empty default, or a password saved before it was encrypted, is read as it stands.
            Return stored
        End Try
    End Function

    Public Property GetSetSQLPassword() As Object
        Get
            GetSetSQLPassword = tbx_sqlpassword.Text
        End Get
        Set(ByVal value As Object)
            tbx_sqlpassword.Text = value
        End Set
    End Property

    Sub tbx_sccm_server_TextChanged(sender As Object, e As EventArgs) Handles tbx_sccm_server.TextChanged
        My.Settings.sccm_server = GetSetSCCMServer
    End Sub

    Public Property GetSetSCCMServer() As Object
        Get
            GetSetSCCMServer = tbx_sccm_server.Text
        End Get
        Set(ByVal value As Object)
            tbx_sccm_server.Text = value
        End Set
    End Property

    Private Sub tbx_sccm_site_TextChanged(sender As Object, e As EventArgs) Handles tbx_sccm_site.TextChanged
        My.Settings.sccm_site = GetSetSCCMsite
    End Sub

    Public Property GetSetSCCMsite() As Object
        Get
            GetSetSCCMsite = tbx_sccm_site.Text
        End Get
        Set(ByVal value As Object)
            tbx_sccm_site.Text = value
        End Set
    End Property

    Private Sub btn_testconn_Click(sender As Object, e As EventArgs) Handles btn_testconn.Click
        Dim bln_ping As Boolean
        'Test ping
        Try
            ' Ping can throw as well as return False, so both outcomes show the same message; 200
            ' is the timeout in milliseconds.
            bln_ping = My.Computer.Network.Ping(tbx_sccm_server.Text, 200) 'Test a ping to server
        Catch ex As Exception
            lbl_SCCMtest.Text = "Failed to ping server"
            lbl_SCCMtest.Visible = True
            Exit Sub
        End Try
        If bln_ping = True Then
            Try
                ' The flags come from My.Settings, which the check box handlers keep equal to the
                ' boxes.
                If Not Form1.GetData("SELECT 1", My.Settings.UseWinCred, My.Settings.UsePort, True) Then 'Test the connection to SCCM
                    lbl_SCCMtest.Text = "Failed"
                    lbl_SCCMtest.Visible = True
                    Exit Sub
                End If
                ' After a success the button stays disabled for the life of this form instance, so
                ' a later server change cannot be retested from it.
                btn_testconn.Enabled = False
                lbl_SCCMtest.Visible = False
                btn_testconn.Text = "Success"
            Catch ex As Exception
                ' Err.Description carries the message of the exception just caught.
                MsgBox(Err.Description)
            End Try
        Else
            lbl_SCCMtest.Text = "Failed to ping server"
            lbl_SCCMtest.Visible = True
        End If
    End Sub

    Private Sub chc_s4bintegration_CheckedChanged(sender As Object, e As EventArgs) Handles chc_s4bintegration.CheckedChanged
        If chc_s4bintegration.Checked = True Then
            Try
                'call the integration 
                Form1.ToggleS4B(True) 'TRUE = Turn on integration 
                lbl_s4bmustberunning.Visible = False
                Form1.S4BEnabled = True
            Catch ex As Microsoft.Lync.Model.ClientNotFoundException
                Form1.ToggleS4B(False)
                Form1.S4BEnabled = False
                lbl_s4bmustberunning.Visible = True
                ' Unchecking raises this handler again, so the Else branch repeats the disable
                ' call and the flag reset.
                chc_s4bintegration.Checked = False
            End Try
        Else
            Form1.ToggleS4B(False) 'FALSE = Disable integration 
            Form1.S4BEnabled = False
        End If
    End Sub
End Class
