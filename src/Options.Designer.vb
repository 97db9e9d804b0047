<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Options
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options))
        Me.tab_options = New System.Windows.Forms.TabControl()
        Me.Connection = New System.Windows.Forms.TabPage()
        Me.grpb_sccmconnection = New System.Windows.Forms.GroupBox()
        Me.lbl_SCCMtest = New System.Windows.Forms.Label()
        Me.tbx_sqlpassword = New System.Windows.Forms.TextBox()
        Me.tbx_sqlusername = New System.Windows.Forms.TextBox()
        Me.lbl_sqlusername = New System.Windows.Forms.Label()
        Me.lbl_sqlpassword = New System.Windows.Forms.Label()
        Me.chc_wincred = New System.Windows.Forms.CheckBox()
        Me.lbl_wincred = New System.Windows.Forms.Label()
        Me.tbx_port = New System.Windows.Forms.TextBox()
        Me.lbl_useport = New System.Windows.Forms.Label()
        Me.chc_useport = New System.Windows.Forms.CheckBox()
        Me.btn_testconn = New System.Windows.Forms.Button()
        Me.tbx_sccm_site = New System.Windows.Forms.TextBox()
        Me.tbx_sccm_server = New System.Windows.Forms.TextBox()
        Me.lbl_site = New System.Windows.Forms.Label()
        Me.lbl_server = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chc_s4bintegration = New System.Windows.Forms.CheckBox()
        Me.lbl_s4bmustberunning = New System.Windows.Forms.Label()
        Me.lbl_s4bintegration = New System.Windows.Forms.Label()
        Me.tab_options.SuspendLayout()
        Me.Connection.SuspendLayout()
        Me.grpb_sccmconnection.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tab_options
        '
        Me.tab_options.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.tab_options.Controls.Add(Me.Connection)
        Me.tab_options.Controls.Add(Me.TabPage1)
        Me.tab_options.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tab_options.ItemSize = New System.Drawing.Size(30, 120)
        Me.tab_options.Location = New System.Drawing.Point(0, 1)
        Me.tab_options.Multiline = True
        Me.tab_options.Name = "tab_options"
        Me.tab_options.RightToLeftLayout = True
        Me.tab_options.SelectedIndex = 0
        Me.tab_options.Size = New System.Drawing.Size(441, 264)
        Me.tab_options.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tab_options.TabIndex = 2
        '
        'Connection
        '
        Me.Connection.Controls.Add(Me.grpb_sccmconnection)
        Me.Connection.Location = New System.Drawing.Point(124, 4)
        Me.Connection.Name = "Connection"
        Me.Connection.Padding = New System.Windows.Forms.Padding(3)
        Me.Connection.Size = New System.Drawing.Size(313, 256)
        Me.Connection.TabIndex = 1
        Me.Connection.Text = "Connection"
        Me.Connection.UseVisualStyleBackColor = True
        '
        'grpb_sccmconnection
        '
        Me.grpb_sccmconnection.Controls.Add(Me.lbl_SCCMtest)
        Me.grpb_sccmconnection.Controls.Add(Me.tbx_sqlpassword)
        Me.grpb_sccmconnection.Controls.Add(Me.tbx_sqlusername)
        Me.grpb_sccmconnection.Controls.Add(Me.lbl_sqlusername)
        Me.grpb_sccmconnection.Controls.Add(Me.lbl_sqlpassword)
        Me.grpb_sccmconnection.Controls.Add(Me.chc_wincred)
        Me.grpb_sccmconnection.Controls.Add(Me.lbl_wincred)
        Me.grpb_sccmconnection.Controls.Add(Me.tbx_port)
        Me.grpb_sccmconnection.Controls.Add(Me.lbl_useport)
        Me.grpb_sccmconnection.Controls.Add(Me.chc_useport)
        Me.grpb_sccmconnection.Controls.Add(Me.btn_testconn)
        Me.grpb_sccmconnection.Controls.Add(Me.tbx_sccm_site)
        Me.grpb_sccmconnection.Controls.Add(Me.tbx_sccm_server)
        Me.grpb_sccmconnection.Controls.Add(Me.lbl_site)
        Me.grpb_sccmconnection.Controls.Add(Me.lbl_server)
        Me.grpb_sccmconnection.Location = New System.Drawing.Point(4, 4)
        Me.grpb_sccmconnection.Name = "grpb_sccmconnection"
        Me.grpb_sccmconnection.Size = New System.Drawing.Size(306, 251)
        Me.grpb_sccmconnection.TabIndex = 0
        Me.grpb_sccmconnection.TabStop = False
        Me.grpb_sccmconnection.Text = "SCCM Connection"
        '
        'lbl_SCCMtest
        '
        Me.lbl_SCCMtest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SCCMtest.ForeColor = System.Drawing.Color.Firebrick
        Me.lbl_SCCMtest.Location = New System.Drawing.Point(123, 234)
        Me.lbl_SCCMtest.Name = "lbl_SCCMtest"
        Me.lbl_SCCMtest.Size = New System.Drawing.Size(166, 13)
        Me.lbl_SCCMtest.TabIndex = 14
        Me.lbl_SCCMtest.Text = "Failed to ping server"
        Me.lbl_SCCMtest.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbl_SCCMtest.Visible = False
        '
        'tbx_sqlpassword
        '
        Me.tbx_sqlpassword.Location = New System.Drawing.Point(123, 113)
        Me.tbx_sqlpassword.Name = "tbx_sqlpassword"
        Me.tbx_sqlpassword.ReadOnly = True
        Me.tbx_sqlpassword.Size = New System.Drawing.Size(166, 20)
        Me.tbx_sqlpassword.TabIndex = 13
        Me.tbx_sqlpassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tbx_sqlpassword.UseSystemPasswordChar = True
        '
        'tbx_sqlusername
        '
        Me.tbx_sqlusername.Location = New System.Drawing.Point(123, 87)
        Me.tbx_sqlusername.Name = "tbx_sqlusername"
        Me.tbx_sqlusername.ReadOnly = True
        Me.tbx_sqlusername.Size = New System.Drawing.Size(166, 20)
        Me.tbx_sqlusername.TabIndex = 12
        Me.tbx_sqlusername.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_sqlusername
        '
        Me.lbl_sqlusername.AutoSize = True
        Me.lbl_sqlusername.Location = New System.Drawing.Point(22, 90)
        Me.lbl_sqlusername.Name = "lbl_sqlusername"
        Me.lbl_sqlusername.Size = New System.Drawing.Size(82, 13)
        Me.lbl_sqlusername.TabIndex = 11
        Me.lbl_sqlusername.Text = "SQL User name"
        '
        'lbl_sqlpassword
        '
        Me.lbl_sqlpassword.AutoSize = True
        Me.lbl_sqlpassword.Location = New System.Drawing.Point(22, 116)
        Me.lbl_sqlpassword.Name = "lbl_sqlpassword"
        Me.lbl_sqlpassword.Size = New System.Drawing.Size(53, 13)
        Me.lbl_sqlpassword.TabIndex = 10
        Me.lbl_sqlpassword.Text = "Password"
        '
        'chc_wincred
        '
        Me.chc_wincred.AutoSize = True
        Me.chc_wincred.Location = New System.Drawing.Point(153, 43)
        Me.chc_wincred.Name = "chc_wincred"
        Me.chc_wincred.Size = New System.Drawing.Size(15, 14)
        Me.chc_wincred.TabIndex = 9
        Me.chc_wincred.UseVisualStyleBackColor = True
        '
        'lbl_wincred
        '
        Me.lbl_wincred.AutoSize = True
        Me.lbl_wincred.Location = New System.Drawing.Point(22, 43)
        Me.lbl_wincred.Name = "lbl_wincred"
        Me.lbl_wincred.Size = New System.Drawing.Size(124, 13)
        Me.lbl_wincred.TabIndex = 8
        Me.lbl_wincred.Text = "Use windows credentials"
        '
        'tbx_port
        '
        Me.tbx_port.Location = New System.Drawing.Point(123, 63)
        Me.tbx_port.Name = "tbx_port"
        Me.tbx_port.ReadOnly = True
        Me.tbx_port.Size = New System.Drawing.Size(166, 20)
        Me.tbx_port.TabIndex = 7
        Me.tbx_port.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_useport
        '
        Me.lbl_useport.AutoSize = True
        Me.lbl_useport.Location = New System.Drawing.Point(22, 67)
        Me.lbl_useport.Name = "lbl_useport"
        Me.lbl_useport.Size = New System.Drawing.Size(47, 13)
        Me.lbl_useport.TabIndex = 6
        Me.lbl_useport.Text = "Use port"
        '
        'chc_useport
        '
        Me.chc_useport.AutoSize = True
        Me.chc_useport.Location = New System.Drawing.Point(102, 66)
        Me.chc_useport.Name = "chc_useport"
        Me.chc_useport.Size = New System.Drawing.Size(15, 14)
        Me.chc_useport.TabIndex = 5
        Me.chc_useport.UseVisualStyleBackColor = True
        '
        'btn_testconn
        '
        Me.btn_testconn.Location = New System.Drawing.Point(123, 198)
        Me.btn_testconn.Name = "btn_testconn"
        Me.btn_testconn.Size = New System.Drawing.Size(166, 35)
        Me.btn_testconn.TabIndex = 4
        Me.btn_testconn.Text = "Test connection"
        Me.btn_testconn.UseVisualStyleBackColor = True
        '
        'tbx_sccm_site
        '
        Me.tbx_sccm_site.Location = New System.Drawing.Point(123, 172)
        Me.tbx_sccm_site.Name = "tbx_sccm_site"
        Me.tbx_sccm_site.Size = New System.Drawing.Size(166, 20)
        Me.tbx_sccm_site.TabIndex = 3
        Me.tbx_sccm_site.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbx_sccm_server
        '
        Me.tbx_sccm_server.Location = New System.Drawing.Point(123, 146)
        Me.tbx_sccm_server.Name = "tbx_sccm_server"
        Me.tbx_sccm_server.Size = New System.Drawing.Size(166, 20)
        Me.tbx_sccm_server.TabIndex = 2
        Me.tbx_sccm_server.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_site
        '
        Me.lbl_site.AutoSize = True
        Me.lbl_site.Location = New System.Drawing.Point(22, 175)
        Me.lbl_site.Name = "lbl_site"
        Me.lbl_site.Size = New System.Drawing.Size(57, 13)
        Me.lbl_site.TabIndex = 1
        Me.lbl_site.Text = "Site name:"
        '
        'lbl_server
        '
        Me.lbl_server.AutoSize = True
        Me.lbl_server.Location = New System.Drawing.Point(22, 149)
        Me.lbl_server.Name = "lbl_server"
        Me.lbl_server.Size = New System.Drawing.Size(95, 13)
        Me.lbl_server.TabIndex = 0
        Me.lbl_server.Text = "Server name or IP:"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(124, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(313, 256)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "Features"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chc_s4bintegration)
        Me.GroupBox1.Controls.Add(Me.lbl_s4bmustberunning)
        Me.GroupBox1.Controls.Add(Me.lbl_s4bintegration)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(306, 76)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Skype for Business integration"
        '
        'chc_s4bintegration
        '
        Me.chc_s4bintegration.AutoSize = True
        Me.chc_s4bintegration.Location = New System.Drawing.Point(226, 30)
        Me.chc_s4bintegration.Name = "chc_s4bintegration"
        Me.chc_s4bintegration.Size = New System.Drawing.Size(59, 17)
        Me.chc_s4bintegration.TabIndex = 4
        Me.chc_s4bintegration.Text = "Enable"
        Me.chc_s4bintegration.UseVisualStyleBackColor = True
        '
        'lbl_s4bmustberunning
        '
        Me.lbl_s4bmustberunning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_s4bmustberunning.ForeColor = System.Drawing.Color.Firebrick
        Me.lbl_s4bmustberunning.Location = New System.Drawing.Point(179, 52)
        Me.lbl_s4bmustberunning.Name = "lbl_s4bmustberunning"
        Me.lbl_s4bmustberunning.Size = New System.Drawing.Size(115, 13)
        Me.lbl_s4bmustberunning.TabIndex = 3
        Me.lbl_s4bmustberunning.Text = "Skype must be running"
        Me.lbl_s4bmustberunning.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbl_s4bmustberunning.Visible = False
        '
        'lbl_s4bintegration
        '
        Me.lbl_s4bintegration.AutoSize = True
        Me.lbl_s4bintegration.Location = New System.Drawing.Point(16, 28)
        Me.lbl_s4bintegration.Name = "lbl_s4bintegration"
        Me.lbl_s4bintegration.Size = New System.Drawing.Size(184, 26)
        Me.lbl_s4bintegration.TabIndex = 2
        Me.lbl_s4bintegration.Text = "Automatically lookup PC objects from " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "incomming calls"
        '
        'Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(442, 267)
        Me.Controls.Add(Me.tab_options)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Options"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Options"
        Me.TopMost = True
        Me.tab_options.ResumeLayout(False)
        Me.Connection.ResumeLayout(False)
        Me.grpb_sccmconnection.ResumeLayout(False)
        Me.grpb_sccmconnection.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tab_options As TabControl
    Friend WithEvents Connection As TabPage
    Friend WithEvents grpb_sccmconnection As GroupBox
    Friend WithEvents btn_testconn As Button
    Friend WithEvents tbx_sccm_site As TextBox
    Friend WithEvents tbx_sccm_server As TextBox
    Friend WithEvents lbl_site As Label
    Friend WithEvents lbl_server As Label
    Friend WithEvents chc_wincred As CheckBox
    Friend WithEvents lbl_wincred As Label
    Friend WithEvents tbx_port As TextBox
    Friend WithEvents lbl_useport As Label
    Friend WithEvents chc_useport As CheckBox
    Friend WithEvents tbx_sqlpassword As TextBox
    Friend WithEvents tbx_sqlusername As TextBox
    Friend WithEvents lbl_sqlusername As Label
    Friend WithEvents lbl_sqlpassword As Label
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbl_s4bintegration As Label
    Friend WithEvents lbl_s4bmustberunning As Label
    Friend WithEvents lbl_SCCMtest As Label
    Friend WithEvents chc_s4bintegration As CheckBox
End Class
