<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.tbx_initialer = New System.Windows.Forms.TextBox()
        Me.lbl_username = New System.Windows.Forms.Label()
        Me.btn_loadObjs = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btn_cleargrid = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgv_PCobjs = New System.Windows.Forms.DataGridView()
        Me.Hostname = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn()
        Me.User = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn()
        Me.CSPVersion = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn()
        Me.SerialNumber = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn()
        Me.OS = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn()
        Me.WinVer = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn()
        Me.AgentVer = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn()
        Me.BIOSVer = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn()
        Me.DistinguishedName = New DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.dgv_PCobjs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbx_initialer
        '
        Me.tbx_initialer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbx_initialer.Location = New System.Drawing.Point(134, 17)
        Me.tbx_initialer.MaxLength = 20
        Me.tbx_initialer.Name = "tbx_initialer"
        Me.tbx_initialer.Size = New System.Drawing.Size(108, 20)
        Me.tbx_initialer.TabIndex = 0
        '
        'lbl_username
        '
        Me.lbl_username.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_username.AutoSize = True
        Me.lbl_username.Location = New System.Drawing.Point(17, 21)
        Me.lbl_username.Name = "lbl_username"
        Me.lbl_username.Size = New System.Drawing.Size(111, 13)
        Me.lbl_username.TabIndex = 2
        Me.lbl_username.Text = "Username/Hostname:"
        '
        'btn_loadObjs
        '
        Me.btn_loadObjs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_loadObjs.Location = New System.Drawing.Point(248, 16)
        Me.btn_loadObjs.Name = "btn_loadObjs"
        Me.btn_loadObjs.Size = New System.Drawing.Size(106, 23)
        Me.btn_loadObjs.TabIndex = 3
        Me.btn_loadObjs.Text = "&Search"
        Me.btn_loadObjs.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 455)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1242, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.btn_cleargrid)
        Me.GroupBox1.Controls.Add(Me.lbl_username)
        Me.GroupBox1.Controls.Add(Me.tbx_initialer)
        Me.GroupBox1.Controls.Add(Me.btn_loadObjs)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 406)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1218, 46)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Actions"
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(1038, 15)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(81, 23)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Ping selected"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'btn_cleargrid
        '
        Me.btn_cleargrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_cleargrid.Location = New System.Drawing.Point(360, 16)
        Me.btn_cleargrid.Name = "btn_cleargrid"
        Me.btn_cleargrid.Size = New System.Drawing.Size(75, 23)
        Me.btn_cleargrid.TabIndex = 4
        Me.btn_cleargrid.Text = "&Clear grid"
        Me.btn_cleargrid.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1242, 24)
        Me.MenuStrip1.TabIndex = 12
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.QuitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'QuitToolStripMenuItem
        '
        Me.QuitToolStripMenuItem.Name = "QuitToolStripMenuItem"
        Me.QuitToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.QuitToolStripMenuItem.Text = "&Quit"
        '
        'dgv_PCobjs
        '
        Me.dgv_PCobjs.AllowUserToAddRows = False
        Me.dgv_PCobjs.AllowUserToDeleteRows = False
        Me.dgv_PCobjs.AllowUserToOrderColumns = True
        Me.dgv_PCobjs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgv_PCobjs.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgv_PCobjs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_PCobjs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Hostname, Me.User, Me.CSPVersion, Me.SerialNumber, Me.OS, Me.WinVer, Me.AgentVer, Me.BIOSVer, Me.DistinguishedName})
        Me.dgv_PCobjs.Location = New System.Drawing.Point(12, 28)
        Me.dgv_PCobjs.Name = "dgv_PCobjs"
        Me.dgv_PCobjs.RowHeadersWidth = 60
        Me.dgv_PCobjs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_PCobjs.Size = New System.Drawing.Size(1218, 372)
        Me.dgv_PCobjs.TabIndex = 13
        '
        'Hostname
        '
        Me.Hostname.DataPropertyName = "Hostname"
        Me.Hostname.HeaderText = "Hostname"
        Me.Hostname.Name = "Hostname"
        '
        'User
        '
        Me.User.DataPropertyName = "User"
        Me.User.HeaderText = "User"
        Me.User.Name = "User"
        '
        'CSPVersion
        '
        Me.CSPVersion.DataPropertyName = "CSP Version"
        Me.CSPVersion.HeaderText = "CSP Version"
        Me.CSPVersion.Name = "CSPVersion"
        Me.CSPVersion.Width = 120
        '
        'SerialNumber
        '
        Me.SerialNumber.DataPropertyName = "Serial number"
        Me.SerialNumber.HeaderText = "Serial number"
        Me.SerialNumber.Name = "SerialNumber"
        Me.SerialNumber.Width = 120
        '
        'OS
        '
        Me.OS.DataPropertyName = "Operating System"
        Me.OS.HeaderText = "Operating system"
        Me.OS.Name = "OS"
        Me.OS.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.OS.Width = 150
        '
        'WinVer
        '
        Me.WinVer.DataPropertyName = "Windows Version"
        Me.WinVer.HeaderText = "Windows Version"
        Me.WinVer.Name = "WinVer"
        Me.WinVer.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.WinVer.Width = 140
        '
        'AgentVer
        '
        Me.AgentVer.DataPropertyName = "Agent version"
        Me.AgentVer.HeaderText = "Agent version"
        Me.AgentVer.Name = "AgentVer"
        Me.AgentVer.Width = 120
        '
        'BIOSVer
        '
        Me.BIOSVer.DataPropertyName = "BIOS Version"
        Me.BIOSVer.HeaderText = "BIOS version"
        Me.BIOSVer.Name = "BIOSVer"
        Me.BIOSVer.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BIOSVer.Width = 120
        '
        'DistinguishedName
        '
        Me.DistinguishedName.DataPropertyName = "Distinguished name"
        Me.DistinguishedName.HeaderText = "Distinguished name"
        Me.DistinguishedName.Name = "DistinguishedName"
        Me.DistinguishedName.Visible = False
        '
        'Form1
        '
        Me.AcceptButton = Me.btn_loadObjs
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1242, 477)
        Me.Controls.Add(Me.dgv_PCobjs)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SCCM Quick Lookup"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.dgv_PCobjs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbx_initialer As System.Windows.Forms.TextBox
    Friend WithEvents lbl_username As System.Windows.Forms.Label
    Friend WithEvents btn_loadObjs As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_cleargrid As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgv_PCobjs As System.Windows.Forms.DataGridView
    Friend WithEvents DistinguishedName As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents BIOSVer As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents AgentVer As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents WinVer As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents OS As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents SerialNumber As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents CSPVersion As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents User As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn
    Friend WithEvents Hostname As DataGridViewAutoFilter.DataGridViewAutoFilterTextBoxColumn

End Class
