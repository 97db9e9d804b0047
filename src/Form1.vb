Imports System.Globalization
Imports System.Net
Imports System.Threading
Imports System.Data.SqlClient
Imports Microsoft.Lync.Model
Imports Microsoft.Lync.Model.Conversation

Public Class Form1
    'Global vars
    Dim dt As New DataTable()
    Public UseExplore As Boolean = True
    Private _thread As Thread
    Dim bs As BindingSource
    Public bindingSource1 As New BindingSource()
    Public dataAdapter As New SqlDataAdapter
    Public Shared S4BEnabled As Boolean
    'Skype4Business
    Public _LyncClient As LyncClient
    Public WithEvents _ConversationMgr As ConversationManager
    Public WithEvents _conv As Conversation


    'Main form
    Private strPath As String = IO.Path.GetDirectoryName(
                        Reflection.Assembly.GetExecutingAssembly.CodeBase
                        ).Remove(0, 6)

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Size = My.Settings.FormSize
        SetSettingsVersion()
        ' Uses the size set above to place the form in the bottom-right corner of the primary
        ' screen's working area.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height - Me.Height)

        'Assign the binding source to the DataGridView
        Try
            Me.dgv_PCobjs.DataSource = bindingSource1
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

        ' The actual combobox and it's position is created in the class constructor so 
        ' the position may need to be adjusted to suit your needs. 
        Dim Selector As New DataGridViewColumnSelector()

        'Attach the DataGridView to the Colum Selector 
        Selector.DataGridView = dgv_PCobjs
    End Sub

    ' Prints important messages to the ToolStripStatusLabel1
    Public Sub StatusStrip(Text)
        ToolStripStatusLabel1.Text = Text
        Application.DoEvents()
    End Sub


    Public Sub HentDataSCCM2(ByVal SCCMServerName As String, ByVal SiteCode As String)
        Dim connectionString As String = "Server=" & SCCMServerName & ";Database=" & SiteCode & ";trusted_connection=True"
        Dim connection As New System.Data.SqlClient.SqlConnection
        Dim command As New System.Data.SqlClient.SqlCommand

        '2 strings for to store the information from the reader
        Dim navn As String
        Dim bruger As String

        ' dt starts with no columns; each row added below holds the name and the user.
        If dt.Columns.Count = 0 Then
            dt.Columns.Add("Name0")
            dt.Columns.Add("User_Name0")
        End If

        'Actual connection information
        Try
            connection.ConnectionString = connectionString
            connection.Open()
            command.Connection = connection

            'SQL Query
            command.CommandText = "select vrs.Name0,vrs.User_Name0 from v_UsersPrimaryMachines upm right join v_R_User vru on upm.UserResourceID = vru.ResourceID right join v_R_System vrs on upm.MachineID = vrs.ResourceID"

            'Retreive the information
            Dim reader As SqlClient.SqlDataReader
            reader = command.ExecuteReader()

            ' The right joins return every system, including those without a user; DBNull.ToString
            ' gives "", so such rows get an empty user.
            While reader.Read()
                Try
                    'For this to work I NEED to retrieve the data from the SQL Reader as STRINGS!
                    navn = reader("Name0").ToString
                    bruger = reader("User_Name0").ToString

                    'Add the enteries.
                    dt.Rows.Add(navn, bruger)
                Catch ex As Exception
                    ' A failing row is reported and skipped; reading continues with the next row.
                    MsgBox(Err.Description)
                End Try
            End While
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            connection.Close()
        End Try
    End Sub

    Public Overridable Function IsDestinationReachable(ByVal hostnameOrAddress As String)
        Dim PingOK As Boolean = False
        Try
            ' Names that do not resolve return False without a ping.
            Dns.GetHostEntry(hostnameOrAddress)
        Catch ex As Exception
            PingOK = False
            Return PingOK
        End Try
        Try
            ' Exceptions from the ping leave PingOK False.
            If My.Computer.Network.Ping(hostnameOrAddress) Then
                PingOK = True
            Else
                ' if we cannot ping the destination, return false.
                PingOK = False
            End If
        Catch
            ' swallow this exception. it probably
            ' occured because the address was invalid.
        End Try
        Return PingOK
    End Function

    'Saves user settings
    Private Sub Form1_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing
        ' Restored at the next load.
        My.Settings.FormSize = Me.Size
        My.Settings.Save()
    End Sub

    'Populates the datagrid with data
    Public Function GetData(ByVal selectCommand As String, ByVal SCCMServer As String, ByVal SCCMSite As String, ByVal Test As Boolean)
        Try
            ' Specify a connection string
            Dim connectionString As String
            'Check the connection method, then build the connection string.
            If My.Settings.UseWinCred = True Then 'Use trusted connection
                If My.Settings.UsePort = True Then 'Use port number
                    ' The port follows the server after a comma, e.g. "Server=dbhost,1433".
                    connectionString = "Server=" & My.Settings.sccm_server & "," & My.Settings.port_number & ";Database=" & My.Settings.sccm_site & ";trusted_connection=True"
                Else 'Use standard DB port number
                    connectionString = "Server=" & My.Settings.sccm_server & ";Database=" & My.Settings.sccm_site & ";trusted_connection=True"
                End If
            Else 'Use SQL authentication
                If My.Settings.UsePort = True Then 'Use port number
                    connectionString = "Server=" & My.Settings.sccm_server & "," & My.Settings.port_number & ";Database=" & My.Settings.sccm_site & ";User Id=" & My.Settings.SQL_user & ";Password=" & Options.UnprotectPassword(My.Settings.SQL_password)
                Else 'Use standard DB port number
                    connectionString = "Server=" & My.Settings.sccm_server & ";Database=" & My.Settings.sccm_site & ";User Id=" & My.Settings.SQL_user & ";Password=" & Options.UnprotectPassword(My.Settings.SQL_password)
                End If
            End If

            ' Create a data adapter using the select command and connection string
            dataAdapter = New SqlDataAdapter(selectCommand, connectionString)

            ' Create a command builder to generate SQL update, insert, and 
            ' delete commands based on selectCommand. These are used to 
            ' update the database.
            Dim commandBuilder As New SqlCommandBuilder(dataAdapter)

            'Test the connection properties without connecting the user to the database.
            'This part of the function is not currently used.
            If Test = True Then
                ' Test only checks that the connection opens and returns before any fill.
                Dim connection As SqlConnection = New SqlConnection(connectionString)
                Dim command As New SqlCommand
                command.CommandText = selectCommand
                command.CommandType = CommandType.Text
                command.Connection = connection
                Try
                    connection.Open()
                    Return True
                Catch ex As Exception
                    MsgBox(Err.Description)
                    Return False
                End Try
            End If

            ' Populate a new data table and bind it to the BindingSource.
            If bindingSource1.DataSource Is Nothing Then
                Dim table As New DataTable
                table.Locale = System.Globalization.CultureInfo.InvariantCulture
                dataAdapter.Fill(table)
                bindingSource1.DataSource = table
                ' Mono's DataGridView maps its columns to the table only when its DataSource is set
                ' again after the BindingSource gets the table; otherwise the rows show empty cells.
                dgv_PCobjs.DataSource = Nothing
                dgv_PCobjs.DataSource = bindingSource1
            Else
                ' Later searches fill the same table, so new rows are added to those already shown
                ' until the grid is cleared.
                dataAdapter.Fill(bindingSource1.DataSource)
            End If

            'Resize the master DataGridView columns to fit the newly loaded data
            dgv_PCobjs.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader)
            Return True

        Catch ex As SqlClient.SqlException
            MsgBox(Err.Description)
            Return False
        End Try
    End Function

    'Actively search for the computer objects
    Sub btn_loadObjs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_loadObjs.Click
        Try
            'Disable the button and show user that data is loading
            btn_loadObjs.Enabled = False
            UpdateStatusText("Loading data please wait..")
            'MOD 29/04-17: Changed to execute the GetData sub, to load the computer objects into the Main Datagrid.
            If GetData(GetSelectCommand(tbx_initialer.Text), My.Settings.UseWinCred, My.Settings.UsePort, False) Then
                'Done loading, ready for more.
                UpdateStatusText("Loading done")
            Else
                UpdateStatusText("[ERROR] Loading failed")
            End If
            btn_loadObjs.Enabled = True
        Catch ex As Exception
            UpdateStatusText("[ERROR] " & Err.Description)
            ' Re-enabled on the error path too, or a failed search would leave the button dead.
            btn_loadObjs.Enabled = True
        End Try
    End Sub

    'Opens the options form
    Private Sub OptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionsToolStripMenuItem.Click
        'MOD 29/04-17: Changed from calling reset, to simply showing the options form.
        Options.Show()
    End Sub

    ' This code will render a "pre-numbered" column on the left side of the DataGridView that
    ' automatically renumbers after an item is deleted, a row is filtered out, etc.
    Private Sub dgv_PCobjs_RowPostPaint(ByVal sender As Object,
    ByVal e As DataGridViewRowPostPaintEventArgs) Handles dgv_PCobjs.RowPostPaint
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        ' Get the row number from the RowIndex, which is zero based            
        ' and convert it to a string for display purposes
        Dim rowNumber As String = (e.RowIndex + 1).ToString()

        ' Select a font
        Dim fontToUse As New Drawing.Font("Tahoma", 8.0F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))

        ' Use a StringFormat object to right-justify the string
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Far

        sf.LineAlignment = StringAlignment.Near

        ' Demon rectangle of DataGridView to avoid multiple lookups
        Dim rect As New Rectangle(e.RowBounds.Left, e.RowBounds.Top, dgv.RowHeadersWidth, e.RowBounds.Height)

        ' Draw the string onto the user interface        
        e.Graphics.DrawString(rowNumber, fontToUse, SystemBrushes.ControlText, rect, sf)
        fontToUse.Dispose()
        sf.Dispose()
    End Sub

    'Closes the program
    Private Sub QuitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitToolStripMenuItem.Click
        Me.Close()
    End Sub

    'Update's the status retrieval status. This should be enter for every render between each event
    Public Shared Sub UpdateStatusText(ByVal str_StatusText)
        'Update status
        Dim Time As Date = Now.TimeOfDay.ToString
        ' Being Shared, this writes to the default Form1 instance, not to Me.
        Form1.ToolStripStatusLabel1.Text = "[" & Time & "] " & str_StatusText

        ' Lets the label repaint before a query blocks the UI thread.
        Application.DoEvents()
    End Sub

    'Sets the correct settings verison
    Private Sub SetSettingsVersion()
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim vi As System.Version = assembly.GetName().Version

        ' Upgrade copies settings saved under the previous version when the assembly version
        ' changes. Storing the version makes this happen once per version.
        If (Not My.Settings.ApplicationVersion = vi.ToString()) Then
            My.Settings.Upgrade()
            My.Settings.ApplicationVersion = vi.ToString()
        End If
    End Sub

    'Skype for business funtions
    'Runs once something
    Public Sub _ConversationMgr_ConversationAdded(sender As Object, e As ConversationManagerEventArgs) Handles _ConversationMgr.ConversationAdded
        'When a call starts we can collect the information (name & username) of the user that is calling us. 
        Dim CallerInfo As IList(Of Participant) = e.Conversation.Participants
        ' Index 1 is taken as the caller; conversations with fewer than two participants are
        ' skipped.
        If CallerInfo.Count < 2 Then Exit Sub
        Dim strCallerUri As String = CallerInfo.Item(1).Contact.Uri

        ' A tel: URI carries a phone number, not an account name to search for.
        If strCallerUri Like "tel:*" Then
            ' Invoke runs the grid and status updates on the form's thread.
            Me.Invoke(Sub()
                          UpdateStatusText("No user found for the incomming caller in Skype.")
                      End Sub)
        Else
            Dim strHeader As String = strCallerUri.Split("@")(0)
            Dim strname As String = strHeader.Split(":")(1)

            'Populate the GridView. Fetch the person that is calling for pre-population.
            Dim loaded As Boolean
            Me.Invoke(Sub()
                          loaded = GetData(GetSelectCommand(strname), My.Settings.UseWinCred, My.Settings.UsePort, False)
                      End Sub)

            'Update the user
            Me.Invoke(Sub()
                          If loaded Then
                              UpdateStatusText("Loading of data for the user '" & strname & "' done.")
                          Else
                              UpdateStatusText("[ERROR] Loading of data for the user '" & strname & "' failed.")
                          End If
                      End Sub)
        End If
    End Sub

    'Re-evaluate the Skype for business integration
    Public Sub ToggleS4B(ByVal Enable As Boolean)
        If Enable = True Then
            _LyncClient = LyncClient.GetClient(False)
            ' Assigning the WithEvents field hooks ConversationAdded; setting it to Nothing below
            ' unhooks it.
            _ConversationMgr = _LyncClient.ConversationManager
        Else
            _LyncClient = Nothing
            _ConversationMgr = Nothing
        End If
    End Sub

    'SQL Procedures, functions and what ever else
    Public Function GetSelectCommand(ByVal User As String)
        ' Doubling each apostrophe keeps a name that contains one inside the quoted SQL literal,
        ' so "d'arcy" is sent as 'd''arcy'.
        Dim safeUser As String = Replace(User, "'", "''")
        ' The typed text is matched as a substring of the user name but must equal the hostname
        ' exactly; a % or _ in the input acts as a LIKE wildcard. The column aliases must match
        ' the grid columns' DataPropertyName, or that column stays empty.
        Dim strSQL As String = "select
        v_R_System.Netbios_Name0 as [Hostname],
        v_R_User.Name0 as [User],
        v_GS_PC_BIOS.SerialNumber0 as [Serial number],
        v_GS_COMPUTER_SYSTEM_PRODUCT.Version0 as [CSP Version],
        v_R_System.Operating_System_Name_and0 as [Operating System],
        v_R_System.Build01 as [Windows version],
        v_R_User.Distinguished_Name0 as [Distinguished name],
        v_R_System.Client_Version0 as [Agent version],
        v_GS_PC_BIOS.SMBIOSBIOSVersion0 as [BIOS Version]
         from v_UsersPrimaryMachines  LEFT OUTER JOIN v_GS_PC_BIOS on (v_GS_PC_BIOS.ResourceID = v_UsersPrimaryMachines.MachineID) 
        LEFT OUTER JOIN v_GS_COMPUTER_SYSTEM_PRODUCT on (v_GS_COMPUTER_SYSTEM_PRODUCT.ResourceID =  v_UsersPrimaryMachines.MachineID)
        LEFT OUTER JOIN  v_R_User ON v_UsersPrimaryMachines.UserResourceID = v_R_User.ResourceID
        LEFT OUTER JOIN  v_R_System ON v_UsersPrimaryMachines.MachineID = v_R_System.ResourceID  where ((v_R_User.User_Name0 Like '%" & safeUser & "%') or (v_R_System.Netbios_Name0 = '" & safeUser & "')) and (v_R_User.Unique_User_Name0 != 'NULL')
        Order by [User]"
        Return strSQL
    End Function

    Private Sub btn_cleargrid_Click(sender As Object, e As EventArgs) Handles btn_cleargrid.Click
        'MOD 27/3-17:
        'The old one will return an error and update the status strip if there is no data present. 
        'MOD 29/04-17: Added the bindingSource1.Datasource.Rows.Clear() to try clear the bindingsource manually.
        Try
            ' When nothing has been searched yet DataSource is Nothing, so .Rows throws and the
            ' status reports it. Clearing keeps the table bound for the next search.
            bindingSource1.DataSource.Rows.Clear()
        Catch ex As Exception
            UpdateStatusText("No data bound.")
        End Try
    End Sub


End Class
