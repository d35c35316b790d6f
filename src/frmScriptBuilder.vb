' Keeps a table of scripts in an OLE DB database and edits them in one form: the current script is
' chosen by a currency manager over dtScripts, whose fields are bound to the text and check boxes,
' and its criteria are shown in a tree. Criteria are computers (grouped by a name-match flag),
' groups or users, and each can carry printers, mapped drives and custom functions. Load reads the
' connection string, builds the menus, connects, fills dtScripts, binds the controls and fills the
' tree. It then starts a worker thread that loads directory groups, and LoadAddForm waits for that
' thread before opening frmAdd. Edit mode locks navigation, menus and tree popups while a row is
' changed, and UpdateDB saves through a data adapter and then refills the table and tree. Closing
' writes the script files of each saved script marked AutoSave.
Option Explicit On
Imports System.Data.OleDb
Public Class frmScriptBuilder

    ''' <summary>
    ''' Node under the mouse at the last right-click, used to choose which popup commands to show;
    ''' the delete and toggle handlers declare a local of the same name taken from tc1.SelectedNode
    ''' instead.
    ''' </summary>
    Private CurrentNode As Crownwood.DotNetMagic.Controls.Node
    ''' <summary>
    ''' Tree-client coordinates of the right-click that opened the last popup.
    ''' </summary>
    Private Pos As Point

    'Icon Indexes
    Private Const i_Computeridx As Integer = 0
    Private Const i_Printeridx As Integer = 1
    Private Const i_Defaultprinteridx As Integer = 2
    Private Const i_networkprinteridx As Integer = 3
    Private Const i_mappeddriveidx As Integer = 4
    Private Const i_driveidx As Integer = 5
    Private Const i_networkfolderidx As Integer = 6
    ''' <summary>
    ''' An image is also set by a literal number elsewhere: 11 for a custom function in FillTree.
    ''' Changing these constants or the image list order affects both.
    ''' </summary>
    Private Const i_Scriptidx As Integer = 10
    ''' <summary>
    ''' Group and user criteria take these two icons in FillTree.
    ''' </summary>
    Private Const i_Groupidx As Integer = 8
    Private Const i_Useridx As Integer = 9

    ''' <summary>
    ''' Result of the directory query, with a Name column of group names; GetGroups fills it on a
    ''' worker thread and LoadAddForm hands it to frmAdd, possibly as Nothing if the query failed
    ''' before the table was created.
    ''' </summary>
    Private dtGroups As DataTable
    ''' <summary>
    ''' Handoff flag between the worker thread and the UI thread: GetGroups sets it after the query
    ''' ends, whether the query succeeded or not, and LoadAddForm polls it before reading dtGroups.
    ''' </summary>
    Private LoadedGroups As Boolean
    ''' <summary>
    ''' One row per Scripts record; the bound controls show the row at cmScript.Position, and
    ''' FillTree and the script commands read their ScriptID from that row.
    ''' </summary>
    Private dtScripts As DataTable
    ''' <summary>
    ''' Set True once Load has bound the controls and filled the tree for the first time.
    ''' </summary>
    Private FormLoaded As Boolean = False
    ''' <summary>
    ''' The form's currency manager for dtScripts, shared with every binding on that table, so its
    ''' Position selects the row all the controls display; PositionChanged is routed to UpdatePos.
    ''' </summary>
    Private cmScript As CurrencyManager
    ''' <summary>
    ''' True from Add or Edit until a save or cancel; it blocks tree popups, makes Closing offer to
    ''' save, and makes SavedtScripts push control values into the row.
    ''' </summary>
    Private EditMode As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddGlyphs(imgButtons, "|<", ">|", "<", ">", "X", "E", "+", "S", "C")
    End Sub

    ''' <summary>
    ''' End stops the process abruptly, so the form's Closing handler, with its save prompt and
    ''' AutoSave pass, does not run after this message.
    ''' </summary>
    Public Sub HandleExp(ByVal Sender As Object, ByVal t As System.UnhandledExceptionEventArgs)
        MsgBox("Unhandled Exception:" + ControlChars.NewLine + t.ExceptionObject.ToString)
        End
    End Sub

    'Initializing
    Private Sub connect()
        ' Opens cn and checks the stored database version. On any failure it closes cn, shows
        ' frmConnect with the error, and then edits the connection string, installs the database
        ' or retries, in each case by calling itself again. The call returns after a successful
        ' open with a matching version, or with cn closed when the dialog returns some other
        ' choice.
        Dim AppSetting As New AppSettings
        Dim version As String = "ScriptBuilder1"
        Try
            AppSettings.ConnectionString = cn.ConnectionString
            cn.Open()
            Dim dataversion As String
            Try
                ' Any failure of this query, such as a missing Version table, is reported as an
                ' invalid database and the provider's own message is dropped.
                Dim cmd As New OleDb.OleDbCommand("SELECT VersionID FROM Version", cn)
                ' With an empty Version table ExecuteScalar returns Nothing, which casts to
                ' Nothing and fails the comparison below, giving the version message with an empty
                ' version; a DBNull value fails the cast and is reported as an invalid database
                ' instead.
                dataversion = CType(cmd.ExecuteScalar(), String)
            Catch ex As Exception
                Throw New Exception("Invalid Database: Connected to SQL Server but database is invalid.")
            End Try
            ' Only an exact match with the expected version string lets the connection stay open.
            If dataversion = version Then

            Else
                Throw New Exception("Invalid Database Version: Database version is " + dataversion + ". Expected version " + version)
            End If
        Catch ex As Exception
            ' The connection is closed so that the recursive connect can call Open again; Open on
            ' a connection that is already open throws.
            If cn.State <> ConnectionState.Closed Then cn.Close()
            Dim f As New frmConnect
            f.ErrorText = ex.Message
            f.ShowDialog()
            If f.ReturnValue = UserInput.Edit Then
                ' The OLE DB Data Link dialog edits the ADO connection's string in place, starting
                ' from the current string, and the result is copied back to both AppSettings and
                ' cn.
                Dim dlLinks As New MSDASC.DataLinksClass
                Dim ADOcnLocal As New ADODB.ConnectionClass

                ADOcnLocal.ConnectionString = cn.ConnectionString
                dlLinks.PromptEdit(ADOcnLocal)
                AppSettings.ConnectionString = ADOcnLocal.ConnectionString

                cn.ConnectionString = ADOcnLocal.ConnectionString
                ' Saving stores the string under the key that Load reads at startup.
                If MessageBox.Show("Would you like to save the connection information?", "Save Connection", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    AppSetting.ChangeValue("cn.ConnectionString", cn.ConnectionString)
                End If
                ' Each failed attempt adds another nested call, so the dialog keeps coming back
                ' until a connection with the right version opens or the user picks another
                ' option.
                connect()
            ElseIf f.ReturnValue = UserInput.Install Then
                Dim installdb As New InstallDatabase
                installdb.InstallDB()
                ' After installation the version check runs again through the same path as a
                ' retry.
                connect()
            ElseIf f.ReturnValue = UserInput.Retry Then
                connect()
            End If

        End Try
    End Sub

    'Exit Button
    Private Sub bttnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnExit.Click
        ' Close raises Closing, which can cancel the close when a pending save fails.
        Me.Close()
    End Sub


#Region "Menu"
    Private Sub mnuExpand_click(ByVal sender As Object, ByVal e As System.EventArgs)
        tc1.ExpandAll()
    End Sub
    Private Sub mnuCollapse_click(ByVal sender As Object, ByVal e As System.EventArgs)
        tc1.CollapseAll()
    End Sub
    Private Sub mnuContent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub mnuBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The backup dialog receives the current connection string and database name; the shared
        ' connection stays on the script database for a backup.
        Dim f As New frmBackupDatabase
        f.ConnectionString = cn.ConnectionString
        f.DatabaseName = cn.Database
        f.Mode = BackupMode.Backup
        f.ShowDialog()
    End Sub
    Private Sub mnuRestore_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim f As New frmBackupDatabase()
        Dim strDatabase As String = cn.Database
        f.ConnectionString = cn.ConnectionString
        f.DatabaseName = cn.Database
        f.Mode = BackupMode.Restore
        ' SQL Server can't restore a database that has open connections, so the shared connection
        ' moves to master for the dialog and back afterwards. The scripts and the tree are
        ' refilled because the restored data may differ.
        cn.ChangeDatabase("master")
        f.ShowDialog()
        cn.ChangeDatabase(strDatabase)
        ' dtScripts is refilled before the tree because FillTree reads the ScriptID of the current
        ' row.
        FilldtScripts()
        FillTree()
    End Sub
    ''' <summary>
    ''' Builds the menu bar in code and points its commands at the same handlers as the toolbar
    ''' buttons, so both paths behave alike. Image indexes refer to the order of imgMenu and
    ''' imgPopup. Load calls it once; another call would append a second set of menus.
    ''' </summary>
    Public Sub BuildMenu()
        'Menu Items
        Dim File As New Crownwood.DotNetMagic.Menus.MenuCommand("File")
        Dim Help1 As New Crownwood.DotNetMagic.Menus.MenuCommand("Help")
        Dim View As New Crownwood.DotNetMagic.Menus.MenuCommand("View")
        Dim mnuDatabase As New Crownwood.DotNetMagic.Menus.MenuCommand("Database")

        'SubMenu Items
        Dim mnuExpand As New Crownwood.DotNetMagic.Menus.MenuCommand("Expand Nodes")
        Dim mnuCollapse As New Crownwood.DotNetMagic.Menus.MenuCommand("Collapse Nodes")
        Dim mnuContent As New Crownwood.DotNetMagic.Menus.MenuCommand("Content")


        Dim mnuBackup As New Crownwood.DotNetMagic.Menus.MenuCommand("Backup Database")
        mnuDatabase.MenuCommands.Add(mnuBackup)
        AddHandler mnuBackup.Click, AddressOf mnuBackup_Click

        Dim mnuRestore As New Crownwood.DotNetMagic.Menus.MenuCommand("Restore Database")
        mnuDatabase.MenuCommands.Add(mnuRestore)
        AddHandler mnuRestore.Click, AddressOf mnuRestore_Click

        mnuContent.ImageList = imgMenu
        mnuContent.ImageIndex = 10

        AddHandler mnuContent.Click, AddressOf mnuContent_Click

        mnuExpand.ImageList = imgMenu
        mnuCollapse.ImageList = imgMenu
        mnuExpand.ImageIndex = 8
        mnuCollapse.ImageIndex = 9
        Dim mnuShowHideSettings As New Crownwood.DotNetMagic.Menus.MenuCommand("Show Settings")
        ' The check mark starts from the panel's visibility, which Load may already have cleared,
        ' so Load must hide the panel before calling BuildMenu.
        mnuShowHideSettings.Checked = pnlScriptSettings.Visible
        View.MenuCommands.AddRange(New Crownwood.DotNetMagic.Menus.MenuCommand() {mnuShowHideSettings, mnuExpand, mnuCollapse})
        AddHandler mnuShowHideSettings.Click, AddressOf mnuShowHideSettings_Click

        AddHandler mnuExpand.Click, AddressOf mnuExpand_click
        AddHandler mnuCollapse.Click, AddressOf mnuCollapse_click
        'new menu items
        Menu1.MenuCommands.AddRange(New Crownwood.DotNetMagic.Menus.MenuCommand() {File, View, Help1, mnuDatabase})
        Dim mnuExit As New Crownwood.DotNetMagic.Menus.MenuCommand("Exit")
        Dim mnuSeperate As New Crownwood.DotNetMagic.Menus.MenuCommand("-")
        Dim mnuAbout As New Crownwood.DotNetMagic.Menus.MenuCommand("About")
        Dim mnuRun As New Crownwood.DotNetMagic.Menus.MenuCommand("Run Script")
        Dim mnuCode As New Crownwood.DotNetMagic.Menus.MenuCommand("Code Editor")
        Dim mnuPreview As New Crownwood.DotNetMagic.Menus.MenuCommand("Preview Script")
        Dim mnuBuild As New Crownwood.DotNetMagic.Menus.MenuCommand("Build Script")
        Dim mnuPrinter As New Crownwood.DotNetMagic.Menus.MenuCommand("Add Printer")
        Dim mnuDrive As New Crownwood.DotNetMagic.Menus.MenuCommand("Add Drive")
        Dim mnuUDF As New Crownwood.DotNetMagic.Menus.MenuCommand("Add Custom Function")
        Dim mnuScript As New Crownwood.DotNetMagic.Menus.MenuCommand("Script")
        mnuScript.MenuCommands.AddRange(New Crownwood.DotNetMagic.Menus.MenuCommand() {mnuPrinter, mnuDrive, mnuUDF})

        mnuBuild.ImageList = imgMenu
        mnuBuild.ImageIndex = 0
        mnuPreview.ImageList = imgMenu
        mnuPreview.ImageIndex = 2
        mnuRun.ImageList = imgMenu
        mnuRun.ImageIndex = 1

        mnuCode.ImageList = imgMenu
        mnuCode.ImageIndex = 3
        mnuDrive.ImageList = imgMenu
        mnuDrive.ImageIndex = 5
        mnuPrinter.ImageList = imgMenu
        mnuPrinter.ImageIndex = 4
        mnuUDF.ImageList = imgMenu
        mnuUDF.ImageIndex = 6

        mnuExit.Visible = True
        mnuAbout.ImageList = imgPopup
        mnuAbout.ImageIndex = 9
        ' A caption of "-" is shown as a separator between the script commands and Exit.
        File.MenuCommands.AddRange(New Crownwood.DotNetMagic.Menus.MenuCommand() {mnuScript, mnuCode, mnuBuild, mnuRun, mnuPreview, mnuSeperate, mnuExit})
        Help1.MenuCommands.AddRange(New Crownwood.DotNetMagic.Menus.MenuCommand() {mnuAbout, mnuContent})
        AddHandler mnuAbout.Click, AddressOf mnuAbout_Click
        ' Exit goes through the Exit button's handler, so Closing runs in the same way.
        AddHandler mnuExit.Click, AddressOf bttnExit_Click
        AddHandler mnuPreview.Click, AddressOf bttnPreview_Click
        AddHandler mnuRun.Click, AddressOf bttnRunScript_Click
        AddHandler mnuCode.Click, AddressOf bttnCodeEditor_Click
        AddHandler mnuPrinter.Click, AddressOf cmdAddPrinter_Click
        AddHandler mnuDrive.Click, AddressOf cmdAddDrive_Click
        AddHandler mnuUDF.Click, AddressOf cmdAddCustom_Click
    End Sub
    ''' <summary>
    ''' Reads and flips the menu command's own Checked state instead of a field, so the check mark
    ''' and the panel's visibility must stay in step; Closing stores the panel's visibility as the
    ''' ShowSettings setting.
    ''' </summary>
    Private Sub mnuShowHideSettings_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim mnuShowHideSettings As Crownwood.DotNetMagic.Menus.MenuCommand = CType(sender, Crownwood.DotNetMagic.Menus.MenuCommand)
        If mnuShowHideSettings.Checked = True Then
            mnuShowHideSettings.Checked = False
            pnlScriptSettings.Visible = False
            ' With the settings panel hidden, the tree takes the whole client area.
            tc1.Dock = DockStyle.Fill
        Else
            mnuShowHideSettings.Checked = True
            pnlScriptSettings.Visible = True
            tc1.Dock = DockStyle.Left
            tc1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            ' The panel's bottom gradient is drawn by hand and not kept by the panel, so it is
            ' redrawn when the panel reappears.
            DisplayGradient()

        End If
    End Sub
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f As New frmAbout()
        f.ShowDialog()
    End Sub
#End Region


    'Load Form - Get connection string from app settings
    Private Sub frmScriptBuilder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim AppSetting As New AppSettings
        cn.ConnectionString = CType(AppSetting.GetValue("cn.ConnectionString", GetType(String)), String)
        ' A stored ShowSettings of False hides the panel before BuildMenu sets the View menu's
        ' check mark from it.
        If AppSetting.GetValue("ShowSettings", GetType(Boolean)) = False Then
            pnlScriptSettings.Visible = False
            tc1.Dock = DockStyle.Fill
        End If
        BuildMenu()
        tc1.SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.Lines)
        ' Runs before dtScripts is filled because the fill and FillTree both use cn.
        connect()
        ' The table must exist before the bindings below name it as their data source.
        dtScripts = New DataTable("Scripts")
        FilldtScripts()
        ' The data members are column names from the SELECT in FilldtScripts; renaming a column
        ' there breaks these bindings.
        txtDescription.DataBindings.Add("Text", dtScripts, "Description")
        txtPrinterPath.DataBindings.Add("Text", dtScripts, "PrinterPath")
        txtDrivePath.DataBindings.Add("Text", dtScripts, "DrivePath")
        txtCustomPath.DataBindings.Add("Text", dtScripts, "CustomPath")
        txtCombinedPath.DataBindings.Add("Text", dtScripts, "CombinedPath")
        ' Taken from the same binding context and the same table object as the bindings, so this
        ' manager is the one whose Position moves every bound control.
        cmScript = CType(Me.BindingContext(dtScripts), CurrencyManager)
        AddHandler cmScript.PositionChanged, AddressOf UpdatePos
        Dim b1 As Binding = chkAutoSave.DataBindings.Add("Checked", dtScripts, "AutoSave")
        ' The check box cannot take DBNull, so the Format handler shows a null column as
        ' unchecked.
        AddHandler b1.Format, AddressOf FormatCheckBox
        ' Only this binding is guarded: on failure the exception text is shown and the form
        ' continues with the OnError box unbound.
        Try
            Dim b2 As Binding = chkOnError.DataBindings.Add("Checked", dtScripts, "OnErrorResumeNext")
            AddHandler b2.Format, AddressOf FormatCheckBox
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Dim b3 As Binding = chkExplicit.DataBindings.Add("Checked", dtScripts, "OptionExplicit")
        AddHandler b3.Format, AddressOf FormatCheckBox
        txtName.DataBindings.Add("Text", dtScripts, "ScriptName")
        ' Runs after cmScript is set, because FillTree reads its Position.
        FillTree()
        FormLoaded = True
        ' A new thread is a foreground thread by default, so the process does not end until the
        ' directory query finishes.
        Dim t As New System.Threading.Thread(AddressOf GetGroups)
        t.Start()

        'Position Label
        lblPos.Text = CStr(cmScript.Position + 1) + " / " + CStr(cmScript.Count)
    End Sub
    Private Sub frmScriptBuilder_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' In edit mode the user may save; a failed save cancels the close, while No drops the
        ' pending edit.
        If EditMode Then
            If MessageBox.Show("Save Changes?", "Save", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                If Not UpdateDB() Then e.Cancel = True
            End If
        End If
        'Save Settings

        Dim AppSetting As New AppSettings
        ' The setting is written only when it differs, and is stored as the text of the Boolean.
        If AppSetting.GetValue("ShowSettings", GetType(Boolean)) <> pnlScriptSettings.Visible Then
            AppSetting.ChangeValue("ShowSettings", CStr(pnlScriptSettings.Visible))
        End If

        'AutoSave
        Dim str As String = "SELECT ScriptID, CombinedPath,CustomPath,PrinterPath,DrivePath FROM Scripts WHERE AutoSave = 1"
        ' AutoSave reads saved rows from the database, not dtScripts, so edits that were not saved
        ' do not reach these files.
        Dim cmd As New OleDbCommand(str, cn)
        Dim dt As New DataTable()
        Dim da As New OleDbDataAdapter(cmd)
        da.Fill(dt)
        Dim vb As vbScript
        ' Each non-null path writes one file of its script type; a script with only CombinedPath
        ' and PrinterPath set produces two files.
        For Each dr As DataRow In dt.Rows
            If dr("CombinedPath") IsNot System.DBNull.Value Then
                vb = New vbScript(CType(dr("ScriptID"), Integer), enumScriptType.CombinedScript)
                vb.WriteScript(CType(dr("CombinedPath"), String))
            End If

            If dr("CustomPath") IsNot System.DBNull.Value Then
                vb = New vbScript(CType(dr("ScriptID"), Integer), enumScriptType.CustomScript)
                vb.WriteScript(CType(dr("CustomPath"), String))
            End If

            If dr("DrivePath") IsNot System.DBNull.Value Then
                vb = New vbScript(CType(dr("ScriptID"), Integer), enumScriptType.DriveScript)
                vb.WriteScript(CType(dr("DrivePath"), String))
            End If

            If dr("PrinterPath") IsNot System.DBNull.Value Then
                vb = New vbScript(CType(dr("ScriptID"), Integer), enumScriptType.PrinterScript)
                vb.WriteScript(CType(dr("PrinterPath"), String))
            End If
        Next
    End Sub
    Private Sub frmScriptBuilder_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Refresh repaints at once, so the gradient drawn next lands on top of the fresh paint.
        Refresh()
        DisplayGradient()
    End Sub

    Private Sub frmScriptBuilder_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        DisplayGradient()
    End Sub
    ''' <summary>
    ''' Draws straight onto the form and panel through CreateGraphics rather than in a paint
    ''' handler, so the next repaint wipes it; that is why Paint, Invalidated, SizeChanged and the
    ''' timer all call it again. The form band is 10 pixels high at y = 66 and the full form width.
    ''' </summary>
    Public Sub DisplayGradient()
        Dim g As System.Drawing.Graphics = Me.CreateGraphics

        Dim rec As New System.Drawing.Rectangle(0, 66, Width, 10)
        ' An angle of 90 runs the blend downwards, dark gray at the top of the band to white at
        ' its bottom.
        Dim lbrush As New System.Drawing.Drawing2D.LinearGradientBrush(rec, Color.DarkGray, Color.White, 90.0F)
        g.FillRectangle(lbrush, rec)
        ' Brushes and Graphics objects are disposed each time because this runs on every paint and
        ' timer tick.
        lbrush.Dispose()
        g.Dispose()
        g = pnlScriptSettings.CreateGraphics
        'Bottom Gradient for Settings panel
        rec = New System.Drawing.Rectangle(0, pnlScriptSettings.Height - 60, pnlScriptSettings.Width, 62)
        ' At 270 degrees the blend is reversed, dark gray at the panel's bottom edge fading to
        ' white upwards.
        lbrush = New System.Drawing.Drawing2D.LinearGradientBrush(rec, Color.DarkGray, Color.White, 270.0F)
        g.FillRectangle(lbrush, rec)
        lbrush.Dispose()
        g.Dispose()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Redrawing on a timer restores the gradients after repaints that raise none of the other
        ' events.
        DisplayGradient()
    End Sub

    Private Sub frmScriptBuilder_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles MyBase.Invalidated
        DisplayGradient()
    End Sub

    Private Sub tc1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tc1.MouseDown
        ' Tree popups are off while a script row is being edited.
        If EditMode Then Return
        If e.Button = MouseButtons.Right Then
            ' The popup and all its commands are built afresh on each right-click, and only a
            ' subset is added depending on where the click landed.
            Dim pm As New Crownwood.DotNetMagic.Menus.PopupMenu
            Dim Printer As New Crownwood.DotNetMagic.Menus.MenuCommand("Add Printer")
            Dim Drive As New Crownwood.DotNetMagic.Menus.MenuCommand("Add Drive")
            Dim mnuDeleteDrive As New Crownwood.DotNetMagic.Menus.MenuCommand("Delete Drive")
            Dim UDF As New Crownwood.DotNetMagic.Menus.MenuCommand("Add Custom Function")
            Dim DeleteUDF As New Crownwood.DotNetMagic.Menus.MenuCommand("Delete Custom Function")
            Dim mnuDeleteCID As New Crownwood.DotNetMagic.Menus.MenuCommand("Delete Computer")
            Dim mnuDeletePrinter As New Crownwood.DotNetMagic.Menus.MenuCommand("Delete Printer")
            Dim SetDefault As New Crownwood.DotNetMagic.Menus.MenuCommand("Set Printer as Default")
            Dim DeleteDefault As New Crownwood.DotNetMagic.Menus.MenuCommand("Remove Default option")
            Dim DeleteGroup As New Crownwood.DotNetMagic.Menus.MenuCommand("Delete Group")
            Dim mnuDeleteUser As New Crownwood.DotNetMagic.Menus.MenuCommand("Delete User")
            Dim EditCommand As New Crownwood.DotNetMagic.Menus.MenuCommand("Edit")
            EditCommand.ImageList = imgPopup
            EditCommand.ImageIndex = 10
            mnuDeleteCID.ImageList = imgPopup
            mnuDeleteCID.ImageIndex = 1
            Printer.ImageList = imgPopup
            Printer.ImageIndex = 4
            mnuDeletePrinter.ImageList = imgPopup
            mnuDeletePrinter.ImageIndex = 5
            UDF.ImageList = imgPopup
            UDF.ImageIndex = 2
            DeleteUDF.ImageList = imgPopup
            DeleteUDF.ImageIndex = 1
            Drive.ImageList = imgPopup
            Drive.ImageIndex = 6
            mnuDeleteDrive.ImageList = imgPopup
            mnuDeleteDrive.ImageIndex = 7
            SetDefault.ImageList = imgPopup
            SetDefault.ImageIndex = 8
            DeleteDefault.ImageList = imgPopup
            DeleteDefault.ImageIndex = 1
            DeleteGroup.ImageList = imgPopup
            DeleteGroup.ImageIndex = 1
            mnuDeleteUser.ImageList = imgPopup
            mnuDeleteUser.ImageIndex = 1
            AddHandler Printer.Click, AddressOf AddPrinter
            AddHandler Drive.Click, AddressOf AddDrive
            AddHandler mnuDeleteCID.Click, AddressOf DeleteCID
            AddHandler DeleteDefault.Click, AddressOf ToggleDefault
            AddHandler SetDefault.Click, AddressOf ToggleDefault
            AddHandler mnuDeletePrinter.Click, AddressOf DeletePrinter
            AddHandler mnuDeleteDrive.Click, AddressOf DeleteDrive
            AddHandler UDF.Click, AddressOf AddCustom
            AddHandler DeleteUDF.Click, AddressOf DeleteCustom
            AddHandler DeleteGroup.Click, AddressOf DeleteCID
            AddHandler mnuDeleteUser.Click, AddressOf DeleteCID
            AddHandler EditCommand.Click, AddressOf EditNode
            ' GetNodeAt gives Nothing over empty space; then TreeCount returns 0, IsChild returns
            ' False, the level becomes 1, CanEdit returns False, and an empty popup is tracked.
            CurrentNode = tc1.GetNodeAt(e.X, e.Y)

            ' The four name-match folders under the computers root only offer the add commands,
            ' and the level logic below is skipped for them.
            If CurrentNode Is nodContains Or CurrentNode Is nodEquals Or CurrentNode Is nodBegins Or CurrentNode Is nodEnds Then
                pm.MenuCommands.AddRange(New Crownwood.DotNetMagic.Menus.MenuCommand() {Printer, Drive, UDF})
                Pos = New Point(e.X, e.Y)
                pm.TrackPopup(tc1.PointToScreen(New Point(e.X, e.Y)))
                Return
            End If
            Dim FolderText As String
            Dim iLevel As Integer
            ' See TreeCount. Level 2 is a criteria node, 3 a folder, 4 a printer, drive or
            ' function, and 5 a drive's path.
            iLevel = TreeCount(CurrentNode)

            ' Computers sit one level deeper than groups and users because of the match folder
            ' between them and their root. A computer node counts 2 (computer to match folder,
            ' match folder to root), while a group counts 1, so adding 1 off the computers branch
            ' gives both a criterion level of 2.
            If IsChild(NodComputers, CurrentNode) Then
            Else
                iLevel += 1
            End If
            Select Case iLevel
                Case 2
                    pm.MenuCommands.AddRange(New Crownwood.DotNetMagic.Menus.MenuCommand() {Printer, Drive, UDF})
                    ' Computers, groups and users are all Criteria rows keyed by CID, so all three
                    ' delete commands run DeleteCID.
                    If IsChild(NodComputers, CurrentNode) Then pm.MenuCommands.Add(mnuDeleteCID)
                    If IsChild(nodUsers, CurrentNode) Then pm.MenuCommands.Add(mnuDeleteUser)
                    If IsChild(nodGroups, CurrentNode) Then pm.MenuCommands.Add(DeleteGroup)
                Case 3 'Custom Functions, Drives, Printers
                    ' Folder nodes are recognised by their text, which FillTree sets to these
                    ' exact captions.
                    FolderText = CurrentNode.Text
                    If FolderText = "Printers" Then
                        pm.MenuCommands.Add(Printer)
                    ElseIf FolderText = "Mapped Drives" Then
                        pm.MenuCommands.Add(Drive)
                    ElseIf FolderText = "Custom Functions" Then
                        pm.MenuCommands.Add(UDF)
                    End If
                Case 4

                    'Get text to see if we are working with a drive or a printer or a UDF
                    FolderText = CurrentNode.Parent.Text
                    If FolderText = "Printers" Then
                        pm.MenuCommands.Add(Printer)
                        pm.MenuCommands.Add(mnuDeletePrinter)
                        ' FillTree gives default printers i_Defaultprinteridx.
                        If CurrentNode.ImageIndex = i_Defaultprinteridx Then
                            pm.MenuCommands.Add(DeleteDefault)
                        Else
                            pm.MenuCommands.Add(SetDefault)
                        End If
                    Else
                        If FolderText = "Mapped Drives" Then
                            pm.MenuCommands.Add(Drive)
                            pm.MenuCommands.Add(mnuDeleteDrive)
                        Else
                            If FolderText = "Custom Functions" Then
                                pm.MenuCommands.Add(UDF)
                                pm.MenuCommands.Add(DeleteUDF)
                            End If
                        End If
                    End If
                Case 5
                    ' FillTree only places a drive's network path at level 5, so a click here acts
                    ' on that path's drive.
                    pm.MenuCommands.Add(Drive)
                    pm.MenuCommands.Add(mnuDeleteDrive)
            End Select

            ' Edit is offered under the same rule that BeforeLabelEdit enforces, so an edit
            ' started here is not cancelled there.
            If CanEdit(CurrentNode) Then pm.MenuCommands.Add(EditCommand)
            Pos = New Point(e.X, e.Y)
            pm.TrackPopup(tc1.PointToScreen(New Point(e.X, e.Y)))
        End If
    End Sub
    Private Sub EditNode(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Edits the selected node; BeforeLabelEdit checks CanEdit again, and AfterLabelEdit stores
        ' the new text.
        tc1.SelectedNode.BeginEdit()
    End Sub

    'Computer ID/Group/User Delete Function
    Private Sub DeleteCID(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The node's Key is the Criteria CID set in FillTree. The tree is refilled after the
        ' attempt whether or not it succeeded, so the view matches the database.
        Dim CurrentNode As Crownwood.DotNetMagic.Controls.Node = tc1.SelectedNode
        Dim CIDName As String = CurrentNode.Text

        If (MessageBox.Show("Are You sure you want delete '" + CIDName + "' and all of it's contents?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
            Dim data As New SBData
            Try
                data.DeleteCID(CType(CurrentNode.Key, Integer))
                MessageBox.Show("Deleted:" + CIDName, "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            FillTree()
        End If
    End Sub
    Private Sub DeleteUser(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub AddDrive(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Mode numbers passed to frmAdd: 0 adds a printer, 1 a drive, 2 a custom function.
        LoadAddForm(1)
    End Sub

    Private Sub AddCustom(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadAddForm(2)
    End Sub
    Private Sub DeletePrinter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrentNode As Crownwood.DotNetMagic.Controls.Node = tc1.SelectedNode
        Dim PrinterName As String = CurrentNode.Text
        If MessageBox.Show("Are you sure you want to delete the " + PrinterName + " Printer object?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim data As New SBData
            ' Printer nodes carry the Printers row's Guid PrimaryKey as their Key.
            If data.DeletePrinter(CType(CurrentNode.Key, Guid)) Then RemoveNode(CurrentNode)
        End If
    End Sub
    Private Sub RemoveNode(ByVal nodRemove As Crownwood.DotNetMagic.Controls.Node)
        ' Parent and grandparent are read before Remove detaches the node.
        Dim nodParent As Crownwood.DotNetMagic.Controls.Node = nodRemove.Parent
        Dim nodGrandParent As Crownwood.DotNetMagic.Controls.Node = nodParent.Parent
        nodRemove.Remove()
        ' Empty folders are pruned upwards: removing a computer's last printer also removes its
        ' Printers folder, and the computer node itself goes from the view if that folder was its
        ' only child.
        If nodParent.Nodes.Count = 0 Then nodParent.Remove()
        If nodGrandParent.Nodes.Count = 0 Then nodGrandParent.Remove()
    End Sub
    Private Sub DeleteCustom(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrentNode As Crownwood.DotNetMagic.Controls.Node = tc1.SelectedNode
        If MessageBox.Show("Are You sure you want to remove this custom function?", "Remove Script", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim data As New SBData
            ' Custom function nodes carry the CustomScript row's Guid PrimaryKey.
            If data.RemoveScript(CType(CurrentNode.Key, Guid)) Then RemoveNode(CurrentNode)
        End If
    End Sub
    Private Sub DeleteDrive(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrentNode As Crownwood.DotNetMagic.Controls.Node = tc1.SelectedNode
        If MessageBox.Show("Are you sure you want to delete this newtork drive?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' A drive's network-path child has the drive's Guid text plus "P" as its Key, 36 + 1 =
            ' 37 characters, so a click on the path is redirected to its drive node, whose Key is
            ' the Guid itself.
            If CurrentNode.Key.ToString.Length = 37 Then
                CurrentNode = CurrentNode.Parent
            End If
            Dim PK As Guid = CType(CurrentNode.Key, Guid)
            Dim data As New SBData
            If data.DeleteDrive(PK) Then
                ' The path child is cleared first so that only the drive node is left for
                ' RemoveNode to take out.
                CurrentNode.Nodes.Clear()
                RemoveNode(CurrentNode)
            End If
        End If
    End Sub
    Private Sub Deletecomputer(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CurrentNode As Crownwood.DotNetMagic.Controls.Node = tc1.SelectedNode
        Dim computername As String = CurrentNode.Text

        If MessageBox.Show("Are You sure you want to delete computer: " + computername, "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim data As New SBData
            Try
                data.DeleteCID(CType(CurrentNode.Key, Integer))
                MessageBox.Show("Deleted:" + computername, "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            FillTree()
        End If
    End Sub

#Region "Active Directory Interaction"
    ''' <summary>
    ''' Runs on the worker thread started by Load. It reads the domain's default naming context from
    ''' rootDSE through a late-bound COM call, then queries every group under it by name through the
    ''' Active Directory OLE DB provider. Errors are logged rather than shown, since this thread
    ''' owns no window.
    ''' </summary>
    Private Sub GetGroups()
        Dim objConnection As OleDbConnection

        Try
            Dim strNode As String = "LDAP://" & GetObject("LDAP://rootDSE").Get("defaultNamingContext")
            objConnection = New OleDbConnection("Provider=ADsDSOObject")
            objConnection.Open()
            Dim objCommand As OleDbCommand = New OleDbCommand()

            ' Query all groups below the default naming context
            objCommand.CommandText = "SELECT Name FROM '" + strNode + "' WHERE objectClass = 'group' ORDER BY Name"

            objCommand.Connection = objConnection
            Dim objAdapter As New OleDbDataAdapter(objCommand)

            ' The table is assigned before Fill, so a failure during Fill can leave dtGroups
            ' partly filled.
            dtGroups = New DataTable("Groups")
            objAdapter.Fill(dtGroups)
            objConnection.Close()
        Catch ex As Exception
            LogEvent("Error querying groups in Active Directory")
            ' objConnection is still Nothing when the failure came before the connection was
            ' created.
            If Not objConnection Is Nothing Then objConnection.Close()
        End Try
        ' Set after the Try block so that a waiting LoadAddForm proceeds even when the query
        ' failed.
        LoadedGroups = True

    End Sub
    Private Sub LogEvent(ByVal message As String)
        ' Written to the event log as an Error entry under the source named here.
        System.Diagnostics.EventLog.WriteEntry("ScriptBuilder", message, EventLogEntryType.Error)
    End Sub
#End Region
    Private Sub AddPrinter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadAddForm(0)
    End Sub

    Private Sub cmdAddDrive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddDrive.Click
        LoadAddForm(1)
        FillTree()
    End Sub

    Private Sub cmdAddPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddPrinter.Click
        LoadAddForm(0)
        FillTree()
    End Sub
    Private Sub LoadAddForm(ByVal mode As Integer)
        ' Without a script there is no ScriptID to attach the new item to.
        If dtScripts.Rows.Count = 0 Then
            MessageBox.Show("Please Create a new script", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        Dim f As New frmAdd
        f.Mode = mode
        ' The row index comes from the currency manager's Position, the same index the bound
        ' controls show.
        f.ScriptID = CType(dtScripts.Rows(cmScript.Position)("ScriptID"), Integer)
        ' Blocks the UI thread, checking every 100 ms, until the worker thread has finished the
        ' directory query.
        Do While Not LoadedGroups
            System.Threading.Thread.Sleep(100)
        Loop
        f.dtGroups = dtGroups
        ' The selected node tells frmAdd which criterion the new item belongs to (Data), which
        ' kind it is (Mode2: 0 computer, 1 group, 2 user) and, for computers, the match type
        ' (Flag). Walking up the tree reaches the level-2 criterion: a printer under a computer
        ' counts 4, so its Parent.Parent is the computer.
        If tc1.SelectedNode Is NodComputers Or IsChild(NodComputers, tc1.SelectedNode) Then
            f.Mode2 = 0
            ' A match folder counts 1 and the computers root counts 0; no case matches, so Data is
            ' left unset while Flag is still chosen below.
            Select Case TreeCount(tc1.SelectedNode)
                Case 2
                    f.Data = tc1.SelectedNode.Text
                Case 3
                    f.Data = tc1.SelectedNode.Parent.Text
                Case 4
                    f.Data = tc1.SelectedNode.Parent.Parent.Text
                Case 5
                    f.Data = tc1.SelectedNode.Parent.Parent.Parent.Text
                Case 6
                    f.Data = tc1.SelectedNode.Parent.Parent.Parent.Parent.Text
            End Select

            ' The Flag numbers are the ones FillTree reads from Criteria.Flag: 0 begins, 1 ends, 2
            ' contains, 3 equals. The four folders are separate branches, so at most one of these
            ' tests holds.
            If tc1.SelectedNode Is nodEquals Or IsChild(nodEquals, tc1.SelectedNode) Then
                f.Flag = 3
            End If
            If tc1.SelectedNode Is nodBegins Or IsChild(nodBegins, tc1.SelectedNode) Then
                f.Flag = 0
            End If

            If tc1.SelectedNode Is nodEnds Or IsChild(nodEnds, tc1.SelectedNode) Then
                f.Flag = 1
            End If

            If tc1.SelectedNode Is nodContains Or IsChild(nodContains, tc1.SelectedNode) Then
                f.Flag = 2
            End If
        Else
            ' Group and user criteria sit directly under their root and count 1, one less than
            ' computers, so every case here climbs one level fewer.
            Select Case TreeCount(tc1.SelectedNode)
                Case 1
                    f.Data = tc1.SelectedNode.Text
                Case 2
                    f.Data = tc1.SelectedNode.Parent.Text
                Case 3
                    f.Data = tc1.SelectedNode.Parent.Parent.Text
                Case 4
                    f.Data = tc1.SelectedNode.Parent.Parent.Parent.Text
                Case 5
                    f.Data = tc1.SelectedNode.Parent.Parent.Parent.Parent.Text

            End Select
            If tc1.SelectedNode Is nodGroups Or IsChild(nodGroups, tc1.SelectedNode) Then
                f.Mode2 = 1
            End If
            If tc1.SelectedNode Is nodUsers Or IsChild(nodUsers, tc1.SelectedNode) Then
                f.Mode2 = 2
            End If

        End If
        ' The dialog is modal, and the tree is refilled afterwards whether anything was added or
        ' not.
        f.ShowDialog()
        FillTree()
    End Sub
    Private Sub cmdAddCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddCustom.Click
        LoadAddForm(2)
    End Sub

    ''' <summary>
    ''' Decides which nodes may be renamed, using the same level shift as the popup: criteria at
    ''' level 2, printers and drives at level 4 (but not custom functions), and drive paths at level
    ''' 5. Folders at level 3 and the fixed roots are refused. A node with no Key is refused before
    ''' its depth is checked.
    ''' </summary>
    Private Function CanEdit(ByVal Nod As Crownwood.DotNetMagic.Controls.Node) As Boolean
        Dim i As Integer
        If Nod Is Nothing Then Return False
        If Nod.Key Is Nothing Then Return False
        i = TreeCount(Nod)
        If IsChild(NodComputers, Nod) = False Then i += 1
        Select Case i
            Case 2 'Computer
                Return True
            Case 4 'Groups/Users/Custom/Printer/Drive
                If Nod.Parent.Text = "Custom Functions" Then ' Custom 
                    Return False
                Else
                    Return True
                End If
            ' Drive paths at level 5 are the deepest nodes FillTree creates.
            Case Is > 4 'Printer/Drive
                Return True
            Case Else
                Return False
        End Select
    End Function
    Private Sub tc1_BeforeLabelEdit(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.LabelEditEventArgs) Handles tc1.BeforeLabelEdit
        ' Covers edits started from the keyboard or mouse as well as the popup's Edit command.
        If Not CanEdit(e.Node) Then
            e.Cancel = True
            Console.WriteLine("Can't Edit")
        End If
    End Sub
    Private Sub ToggleDefault(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Changes the default flag of a printer share on a computer; names that do not start with
        ' \\ are local printers, which stay default.
        Dim CurrentNode As Crownwood.DotNetMagic.Controls.Node = tc1.SelectedNode
        Dim PrinterName As String = CurrentNode.Text
        Dim CID As Integer
        If PrinterName.StartsWith("\\") Then 'Not Local Printer
            ' Printer node to Printers folder to criterion node, whose Key is the integer CID.
            CID = CType(CurrentNode.Parent.Parent.Key, Integer)
            Dim data As New SBData

            ' The icon doubles as the default flag. SetDefault is keyed by CID and printer name
            ' rather than by the printer's Guid.
            If CurrentNode.ImageIndex = i_Defaultprinteridx Then 'Set to Not default 
                data.SetDefault(CID, PrinterName, False)
                CurrentNode.ImageIndex = i_Printeridx
            Else 'Set to Default
                data.SetDefault(CID, PrinterName, True)
                CurrentNode.ImageIndex = i_Defaultprinteridx
            End If
        Else
            MessageBox.Show("This is a local printer and must remain default.  Please delete this printer if you do not want it to be default", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    ''' <summary>
    ''' Counts the steps from a node up to the computers, users or groups root; a root gives 0 and
    ''' Nothing gives 0. The loop ends only on reaching one of those three roots, so the node must
    ''' lie under one of them.
    ''' </summary>
    Private Function TreeCount(ByVal Node As Crownwood.DotNetMagic.Controls.Node) As Integer
        Dim count As Integer = 0
        If Node Is Nothing Then Return 0
        Do
            If Node Is NodComputers Or Node Is nodUsers Or Node Is nodGroups Then
                Exit Do
            Else
                Node = Node.Parent
                count += 1
            End If
        Loop
        Return count
    End Function
    ''' <summary>
    ''' True when Parent is any ancestor of Child, not only its direct parent. A Nothing child gives
    ''' False.
    ''' </summary>
    Public Function IsChild(ByVal Parent As Crownwood.DotNetMagic.Controls.Node, ByVal Child As Crownwood.DotNetMagic.Controls.Node) As Boolean
        ' A node is not its own child, so IsChild(X, X) is False; that is why callers test "Is X
        ' Or IsChild(X, ...)".
        Dim bLoop As Boolean = True
        If Child Is Nothing Then Return False
        While bLoop
            If Child.Parent Is Parent Then
                Return True
            Else
                If Child.Parent Is Nothing Then
                    bLoop = False
                Else
                    Child = Child.Parent
                End If
            End If
        End While
        Return False
    End Function

#Region "Scripts"
    Private Function getScriptID() As Object
        ' The Integer 0 that comes back for an empty table is what bttnRunScript_Click and
        ' bttnPreview_Click treat as no script.
        If dtScripts.Rows.Count = 0 Then Return 0
        Return dtScripts.Rows(cmScript.Position)("ScriptID")
    End Function
    'Fill Tree View
    Public Sub FillTree()

        ' Rebuilds the tree for the current script from four queries. Criteria go in first because
        ' the printer, drive and function rows find their parent by looking up the CID as a node
        ' key. Folder keys are the CID plus a suffix, for CID 12 "12P", "12M" and "12S", so each
        ' criterion gets at most one Printers, Mapped Drives and Custom Functions folder.
        nodBegins.Nodes.Clear()
        nodEnds.Nodes.Clear()
        nodEquals.Nodes.Clear()
        nodContains.Nodes.Clear()
        nodGroups.Nodes.Clear()
        nodUsers.Nodes.Clear()
        ' With no scripts, the tree keeps only its fixed nodes. Mono reports position -1 while a
        ' refill is adding rows, and a position past the rows while AddNew adds an unsaved one;
        ' there is no current script then either.
        If dtScripts.Rows.Count = 0 Or cmScript.Position < 0 Or cmScript.Position >= dtScripts.Rows.Count Then
            Return
        End If

        '1.  Get CIDs, Groups, and Users
        Dim ScriptID As Integer = CType(dtScripts.Rows(cmScript.Position)("ScriptID"), Integer)
        ' Sorting by Type and Data puts criteria into their folders in alphabetical order within
        ' each kind.
        Dim cmd As New OleDbCommand("SELECT * FROM Criteria WHERE ScriptID = ? ORDER BY Type, Data", cn)
        ' OLE DB takes "?" parameters by position and ignores the names, so the order of Add calls
        ' must match the order of the placeholders.
        cmd.Parameters.Add("@P1", ScriptID)

        Dim dr As OleDbDataReader = cmd.ExecuteReader
        While dr.Read
            Dim nod As New Crownwood.DotNetMagic.Controls.Node
            'nod.Key is the primary key for criteria
            nod.Key = dr("CID")

            ' Expanding a criterion node opens its whole subtree through ExpandNodes.
            AddHandler nod.ExpandedChanged, AddressOf ExpandNodes
            nod.Text = CStr(dr("Data"))
            ' Type 1, 2 and 3 are computer, group and user; a Type or computer Flag outside these
            ' values leaves the node unattached, so it does not appear.
            Select Case dr("Type")
                Case 1
                    nod.ImageIndex = i_Computeridx
                    Select Case dr("Flag")
                        Case 0
                            nodBegins.Nodes.Add(nod)
                        Case 1
                            nodEnds.Nodes.Add(nod)
                        Case 2
                            nodContains.Nodes.Add(nod)
                        Case 3
                            nodEquals.Nodes.Add(nod)

                    End Select
                Case 2
                    nod.ImageIndex = i_Groupidx
                    nodGroups.Nodes.Add(nod)
                Case 3
                    nod.ImageIndex = i_Useridx
                    nodUsers.Nodes.Add(nod)
            End Select
        End While
        dr.Close()
        dr = Nothing
        'Add Printers To Tree
        cmd = New OleDbCommand("SELECT * FROM Printers P INNER JOIN Criteria C ON P.CID = C.CID WHERE C.ScriptID =?", cn)
        cmd.Parameters.Add("@P1", ScriptID)
        Try
            dr = cmd.ExecuteReader
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        While dr.Read
            Dim Printer As New Crownwood.DotNetMagic.Controls.Node
            Printer.Text = CType(dr("PrintServer"), String)
            Printer.Key = dr("PrimaryKey")
            ' The icon records the default flag, and the popup and ToggleDefault read it back from
            ' there.
            If CType(dr("DefaultPrinter"), Boolean) Then
                Printer.ImageIndex = i_Defaultprinteridx
            Else
                Printer.ImageIndex = i_Printeridx

            End If
            'Get or Create the Printer Node
            Dim Printers As Crownwood.DotNetMagic.Controls.Node = tc1.GetNodeFromKey(dr("CID") & "P")
            If Printers Is Nothing Then
                Dim Parent As Crownwood.DotNetMagic.Controls.Node = tc1.GetNodeFromKey(dr("CID"))
                Printers = New Crownwood.DotNetMagic.Controls.Node
                Printers.Text = "Printers"
                Printers.Key = dr("CID") & "P"
                Printers.ImageIndex = i_networkprinteridx
                Parent.Nodes.Add(Printers)
            End If
            Printers.Nodes.Add(Printer)
        End While
        dr.Close()
        dr = Nothing


        'Add Drives to Tree
        cmd = New OleDbCommand("SELECT * FROM MappedDrives M INNER JOIN Criteria C on M.CID = C.CID WHERE C.ScriptID = ?", cn)
        cmd.Parameters.Add("@P1", ScriptID)
        dr = cmd.ExecuteReader
        While dr.Read
            Dim Drivenode As New Crownwood.DotNetMagic.Controls.Node
            Dim DriveUNC As New Crownwood.DotNetMagic.Controls.Node
            Drivenode.Expand()
            ' The Drive column holds a single letter, which UpdateDrive stores in uppercase; "H"
            ' is shown as "H:\".
            Drivenode.Text = dr("Drive") & ":\"
            Drivenode.Key = dr("PrimaryKey")
            Drivenode.ImageIndex = i_mappeddriveidx
            DriveUNC.ImageIndex = i_networkfolderidx
            DriveUNC.Text = CType(dr("NetworkPath"), String)
            ' The path node's 37-character key lets DeleteDrive tell it apart from its drive.
            DriveUNC.Key = dr("PrimaryKey").ToString + "P"
            Drivenode.Nodes.Add(DriveUNC)
            'Fetch or Create Drive Node
            Dim Drives As Crownwood.DotNetMagic.Controls.Node = tc1.GetNodeFromKey(dr("CID") & "M")
            If Drives Is Nothing Then
                Dim Parent As Crownwood.DotNetMagic.Controls.Node = tc1.GetNodeFromKey(dr("CID"))
                Drives = New Crownwood.DotNetMagic.Controls.Node
                Drives.Text = "Mapped Drives"
                Drives.Key = dr("CID") & "M"
                Drives.ImageIndex = i_driveidx
                Parent.Nodes.Add(Drives)
            End If
            Drives.Nodes.Add(Drivenode)
        End While
        dr.Close()
        dr = Nothing

        'Add Functions to Tree
        cmd = New OleDbCommand("SELECT * FROM CustomScript cs INNER JOIN CustomFunctions cf ON cs.CodeID = cf.CodeID INNER JOIN Criteria c ON cs.CID=c.CID WHERE c.ScriptID = ?", cn)
        cmd.Parameters.Add("@P1", ScriptID)
        dr = cmd.ExecuteReader
        While dr.Read
            Dim FunctionName As New Crownwood.DotNetMagic.Controls.Node
            FunctionName.Text = CType(dr("Description"), String)
            FunctionName.Key = dr("PrimaryKey")
            FunctionName.ImageIndex = 11
            'Get or create custom function node
            Dim CustomFunctions As Crownwood.DotNetMagic.Controls.Node = tc1.GetNodeFromKey(dr("CID") & "S")
            If CustomFunctions Is Nothing Then
                Dim Parent As Crownwood.DotNetMagic.Controls.Node = tc1.GetNodeFromKey(dr("CID"))
                CustomFunctions = New Crownwood.DotNetMagic.Controls.Node
                CustomFunctions.Text = "Custom Functions"
                CustomFunctions.Key = dr("CID") & "S"
                CustomFunctions.ImageIndex = i_Scriptidx
                Parent.Nodes.Add(CustomFunctions)
            End If
            CustomFunctions.Nodes.Add(FunctionName)
        End While
        dr.Close()
        dr = Nothing
    End Sub
    Private Sub ExpandNodes(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim nod As Crownwood.DotNetMagic.Controls.Node = CType(sender, Crownwood.DotNetMagic.Controls.Node)
        ' ExpandedChanged fires on collapse too, and only an expansion cascades to the children.
        If nod.IsExpanded Then
            nod.ExpandAll()
        End If
    End Sub

    Private Sub bttnBuildScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnBuildScript.Click
        If dtScripts.Rows.Count = 0 Then
            MessageBox.Show("Please create a new script", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        'Build Combined script
        Dim ScriptID As Integer = CType(getScriptID(), Integer)
        Try
            Dim script As vbScript = New vbScript(ScriptID, enumScriptType.CombinedScript)
            script.WriteScript(Me.txtCombinedPath.Text)
            script = New vbScript(ScriptID, enumScriptType.CustomScript)
            script.WriteScript(Me.txtCustomPath.Text)
            script = New vbScript(ScriptID, enumScriptType.DriveScript)
            script.WriteScript(Me.txtDrivePath.Text)
            script = New vbScript(ScriptID, enumScriptType.PrinterScript)
            script.WriteScript(Me.txtPrinterPath.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub bttnCodeEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnCodeEditor.Click
        If dtScripts.Rows.Count = 0 Then
            MessageBox.Show("Please create a new script", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        Dim editcode As New frmEditCode
        ' getScriptID is called without parentheses here, which VB allows for a call with no
        ' arguments.
        editcode.ScriptID = CType(getScriptID, Integer)
        editcode.ShowDialog()
    End Sub

    Private Sub bttnRunScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnRunScript.Click
        Dim f As New frmScriptSelector
        f.ShowDialog()
        ' The selector chooses which of the four script types to run; a cancel does nothing.
        If f.Canceled = True Then
        Else
            ' An empty script table makes getScriptID return 0, so nothing runs.
            If getScriptID() = 0 Then
            Else
                Dim script As New vbScript(CType(getScriptID(), Integer), f.ScriptType)
                script.RunScript()
            End If
        End If

    End Sub

    Private Sub bttnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnPreview.Click
        If dtScripts.Rows.Count = 0 Then
            MessageBox.Show("Please create a new script", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        Dim f As New frmScriptSelector
        f.ShowDialog()
        If f.Canceled = True Then
            Return
        Else
            ' As in Run, 0 from getScriptID means there is no current script.
            If getScriptID() = 0 Then
                Return
            End If
            Dim script As New vbScript(CType(getScriptID(), Integer), f.ScriptType)
            script.PreviewScript()
        End If

    End Sub

    Private Function SavedtScripts() As Integer
        ' Pushes pending edits from the bound controls into the current row so that Update sees
        ' them. Each binding writes its value first, because Mono's EndCurrentEdit does not. The
        ' controls hold the user's values only while a script is being edited; after a Delete
        ' they would overwrite the row that became current.
        If EditMode Then
            For Each b As Binding In cmScript.Bindings
                b.WriteValue()
            Next
        End If
        ' Commits the current row's pending edit, including an AddNew row, so the adapter sees it
        ' as Modified or Added.
        Me.cmScript.EndCurrentEdit()

        ' The three commands bind each "?" to a source column by name, so each changed row
        ' supplies its own values; their order must follow the placeholders in the SQL.
        Dim UpdateCmd As New OleDbCommand("UPDATE Scripts SET ScriptName = ?, Description = ?, AutoSave = ?, OnErrorResumeNext = ?, OptionExplicit = ?, PrinterPath = ?, DrivePath = ?,CustomPath = ?,CombinedPath = ? WHERE ScriptID =?", cn)
        UpdateCmd.Parameters.Add("@P1", OleDbType.VarChar, 50, "ScriptName")
        UpdateCmd.Parameters.Add("@P2", OleDbType.VarChar, 200, "Description")
        UpdateCmd.Parameters.Add("@P3", OleDbType.Boolean, 1, "AutoSave")
        UpdateCmd.Parameters.Add("@P4", OleDbType.Boolean, 1, "OnErrorResumeNext")
        UpdateCmd.Parameters.Add("@P5", OleDbType.Boolean, 1, "OptionExplicit")
        UpdateCmd.Parameters.Add("@P6", OleDbType.VarChar, 500, "PrinterPath")
        UpdateCmd.Parameters.Add("@P7", OleDbType.VarChar, 500, "DrivePath")
        UpdateCmd.Parameters.Add("@P8", OleDbType.VarChar, 500, "CustomPath")
        UpdateCmd.Parameters.Add("@P9", OleDbType.VarChar, 500, "CombinedPath")
        UpdateCmd.Parameters.Add("@P10", OleDbType.Integer, 4, "ScriptID")

        ' ScriptID is left out of the insert, so the database must generate it; UpdateDB refills
        ' the table afterwards, which brings in the new IDs.
        Dim InsertCmd As New OleDbCommand("INSERT INTO Scripts (ScriptName,Description,AutoSave,OnErrorResumeNext,OptionExplicit,PrinterPath,DrivePath,CustomPath,CombinedPath) VALUES(?,?,?,?,?,?,?,?,?)", cn)
        InsertCmd.Parameters.Add("@P1", OleDbType.VarChar, 50, "ScriptName")
        InsertCmd.Parameters.Add("@P2", OleDbType.VarChar, 200, "Description")
        InsertCmd.Parameters.Add("@P3", OleDbType.Boolean, 1, "AutoSave")
        InsertCmd.Parameters.Add("@P4", OleDbType.Boolean, 1, "OnErrorResumeNext")
        InsertCmd.Parameters.Add("@P5", OleDbType.Boolean, 1, "OptionExplicit")
        InsertCmd.Parameters.Add("@P6", OleDbType.VarChar, 500, "PrinterPath")
        InsertCmd.Parameters.Add("@P7", OleDbType.VarChar, 500, "DrivePath")
        InsertCmd.Parameters.Add("@P8", OleDbType.VarChar, 500, "CustomPath")
        InsertCmd.Parameters.Add("@P9", OleDbType.VarChar, 500, "CombinedPath")

        ' A row marked Deleted is removed by its ScriptID. Deleting one row makes Update return 1,
        ' which bttnDelete_Click checks.
        Dim DeleteCmd As New OleDbCommand("DELETE FROM Scripts WHERE ScriptID =?", cn)
        DeleteCmd.Parameters.Add("@P1", OleDbType.Integer, 4, "ScriptID")

        Dim da As New OleDbDataAdapter
        da.UpdateCommand = UpdateCmd
        da.InsertCommand = InsertCmd
        da.DeleteCommand = DeleteCmd

        Try
            ' Returns the number of rows written. On an error the message is shown and the
            ' function returns -1.
            Return da.Update(dtScripts)
        Catch ex As OleDbException
            MessageBox.Show("Unable to update database:" + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show("Unexpected Error:" + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return -1
    End Function
    Private Sub FilldtScripts()
        Dim cmdScripts As New OleDbCommand("SELECT ScriptID, ScriptName, Description, AutoSave, OnErrorResumeNext, OptionExplicit, PrinterPath, DrivePath, CustomPath,CombinedPath FROM Scripts", cn)
        ' Fill adds rows to the table without replacing the old ones when the table has no primary
        ' key, so the rows are cleared first to avoid duplicates.
        dtScripts.Rows.Clear()
        Dim da As New OleDbDataAdapter(cmdScripts)
        da.Fill(dtScripts)
    End Sub

    'Used to handle working with database nul values.
    Private Sub FormatCheckBox(ByVal sender As Object, ByVal e As ConvertEventArgs)
        ' Runs only on the way from the row to the control; it leaves the value that Parse writes
        ' back untouched.
        If e.Value Is System.DBNull.Value Then
            e.Value = False
        End If
    End Sub
    Private Sub UpdatePos(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Position is shown 1-based: position 0 of 3 rows reads "1 / 3", and an empty table, with
        ' position -1, reads "0 / 0".
        lblPos.Text = CStr(cmScript.Position + 1) + " / " + CStr(cmScript.Count)
        FillTree()
    End Sub
    'Save Changes
    Private Sub bttnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnUpdate.Click
        ' The Boolean result is only needed by Closing, so it is dropped here.
        UpdateDB()
    End Sub
    Private Function UpdateDB() As Boolean
        ' An empty name or a failed update blocks saving, and the edits stay in edit mode.
        ' frmScriptBuilder_Closing uses this return value to cancel the close.
        If txtName.Text = "" Then
            MessageBox.Show("Please Enter a script Name", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        ' Refilling the table resets the position, so the index is saved and restored; the user
        ' stays on the same row number, such as the third script at position 2.
        Dim pos As Integer = cmScript.Position
        If SavedtScripts() < 0 Then Return False
        FilldtScripts()
        FillTree()
        ' Setting Position raises PositionChanged when it differs, which runs UpdatePos and
        ' FillTree again for the restored row.
        cmScript.Position = pos
        lblPos.Text = CStr(cmScript.Position + 1) + " / " + CStr(cmScript.Count)
        ToggleEditMode(False)
        Return True
    End Function
    'Edit Controls -------------------------------------
    Private Sub bttnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnAdd.Click
        bttnAdd_Click()
    End Sub
    Private Sub bttnAdd_Click()
        ' AddNew appends a blank row and moves the position to it, so the bound controls now show
        ' the new row.
        cmScript.AddNew()
        ' These defaults reach the new row through the bindings when SavedtScripts writes them
        ' during the save.
        Me.chkOnError.Checked = True
        chkExplicit.Checked = True
        chkAutoSave.Checked = True
        ToggleEditMode(True)
    End Sub
    Private Sub bttnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnCancel.Click
        ' Drops an AddNew row or undoes the BeginEdit started in bttnEdit_Click.
        cmScript.CancelCurrentEdit()
        ' Cancelling an added row raises no PositionChanged, so the label and tree are refreshed
        ' here.
        UpdatePos(Me, EventArgs.Empty)
        ToggleEditMode(False)
    End Sub
    Private Sub bttnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnDelete.Click
        ' Count is 0 when the table is empty, and then there is no current row to delete.
        If cmScript.Count = 0 Then
            MessageBox.Show("No Script to delete", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        If MessageBox.Show("Are You sure you want to delete this script?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Return
        End If
        'Make sure no criteria exists
        Dim strComm As String = "SELECT Count(*) FROM Criteria WHERE ScriptID = ?"
        Dim Cmd As New OleDbCommand(strComm, cn)
        ' A script that still has Criteria rows is kept, because those rows refer to it.
        Cmd.Parameters.Add("@P1", dtScripts.Rows(cmScript.Position)("ScriptID"))
        Dim ScriptCount As Integer = CType(Cmd.ExecuteScalar(), Integer)

        If ScriptCount = 0 Then
            ' Delete only marks the row; SavedtScripts sends the DELETE, and exactly one affected
            ' row counts as success.
            dtScripts.Rows(cmScript.Position).Delete()
            If SavedtScripts() = 1 Then
                UpdatePos(Me, EventArgs.Empty)
                MessageBox.Show("Script Deleted")
            Else
                MessageBox.Show("Script was not deleted or may have already been deleted.", "Errror", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Else
            'Can't Delete, something's in Criteria
            MessageBox.Show("Unable to delete this script.  The script contains data in the criteria table and is referenced by a foreign key", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Switches the form between browsing and editing a script row: every control flips together,
    ''' and EditMode, set here and nowhere else, carries the state to the tree popup, Closing and
    ''' SavedtScripts. Menu1 and ToolControl1 are disabled as well, so their commands cannot get
    ''' round the lock.
    ''' </summary>
    Public Sub ToggleEditMode(ByVal Edit As Boolean)
        Menu1.Enabled = Not Edit
        cmdAddPrinter.Enabled = Not Edit
        cmdAddDrive.Enabled = Not Edit
        cmdAddCustom.Enabled = Not Edit
        bttnBuildScript.Enabled = Not Edit
        bttnRunScript.Enabled = Not Edit
        bttnCodeEditor.Enabled = Not Edit
        bttnPreview.Enabled = Not Edit
        txtCombinedPath.Enabled = Edit
        txtDrivePath.Enabled = Edit
        txtPrinterPath.Enabled = Edit
        txtCustomPath.Enabled = Edit
        txtDescription.Enabled = Edit
        bttnCombinedOpen.Enabled = Edit
        bttnCustomOpen.Enabled = Edit
        bttnPrinterOpen.Enabled = Edit
        bttnDriveOpen.Enabled = Edit
        chkAutoSave.Enabled = Edit
        bttnUpdate.Enabled = Edit
        bttnNext.Enabled = Not Edit
        bttnBack.Enabled = Not Edit
        bttnFirst.Enabled = Not Edit
        bttnLast.Enabled = Not Edit
        bttnCancel.Enabled = Edit
        bttnEdit.Enabled = Not Edit
        bttnDelete.Enabled = Not Edit
        bttnAdd.Enabled = Not Edit
        chkExplicit.Enabled = Edit
        chkOnError.Enabled = Edit
        txtName.Enabled = Edit
        EditMode = Edit
        ToolControl1.Enabled = Not Edit

    End Sub

    Private Sub bttnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnEdit.Click
        If dtScripts.Rows.Count = 0 Then
            ' On an empty table Edit acts as Add.
            bttnAdd_Click()
        Else
            ' Mono's bindings write into the row without beginning an edit on it, so Cancel would
            ' have nothing to take back. The edit is begun here, as .NET's bindings begin it.
            CType(cmScript.Current, DataRowView).BeginEdit()
            ToggleEditMode(True)
        End If

    End Sub

    Private Sub bttnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnNext.Click
        ' On the last row Position + 1 equals Count; on an empty table Position is -1 and Count 0,
        ' which also shows the message.
        If cmScript.Position + 1 = cmScript.Count Then
            MessageBox.Show("No more records", "Move Next", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            cmScript.Position = cmScript.Position + 1
        End If
    End Sub

    Private Sub bttnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnBack.Click
        If cmScript.Position = 0 Then
            MessageBox.Show("No more records", "Move Back", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            cmScript.Position = cmScript.Position - 1
        End If
    End Sub

    Private Sub bttnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnLast.Click
        ' The last row is at Count - 1.
        cmScript.Position = cmScript.Count - 1
    End Sub

    Private Sub bttnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnFirst.Click
        cmScript.Position = 0
    End Sub

    Private Sub bttnPrinterOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnPrinterOpen.Click
        ' A new dialog starts with an empty FileName, which stays empty on Cancel, so the path box
        ' keeps its text.
        Dim f As New OpenFileDialog
        f.Filter = "Visual Basic Script Files (*.VBS)|*.VBS|All Files|*.*"
        f.ShowDialog()
        If Not f.FileName = "" Then
            txtPrinterPath.Text = f.FileName
        End If
    End Sub

    Private Sub bttnDriveOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnDriveOpen.Click
        Dim f As New OpenFileDialog
        f.Filter = "Visual Basic Script Files (*.VBS)|*.VBS|All Files|*.*"
        f.ShowDialog()
        If Not f.FileName = "" Then
            txtDrivePath.Text = f.FileName
        End If
    End Sub

    Private Sub bttnCustomOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnCustomOpen.Click
        Dim f As New OpenFileDialog
        f.Filter = "Visual Basic Script Files (*.VBS)|*.VBS|All Files|*.*"
        f.ShowDialog()
        If Not f.FileName = "" Then
            txtCustomPath.Text = f.FileName
        End If
    End Sub

    Private Sub bttnCombinedOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnCombinedOpen.Click
        Dim f As New OpenFileDialog
        f.Filter = "Visual Basic Script Files (*.VBS)|*.VBS|All Files|*.*"
        f.ShowDialog()
        If Not f.FileName = "" Then
            txtCombinedPath.Text = f.FileName
        End If
    End Sub

    ''' <summary>
    ''' Stores a renamed node, chosen by the same level shift as the popup: a criterion's text, a
    ''' printer's share or local name, a drive letter, or a drive's network path. Setting e.Cancel
    ''' keeps the old label when the input is refused or a database error occurs; other exceptions
    ''' are not caught.
    ''' </summary>
    Private Sub tc1_AfterLabelEdit(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.LabelEditEventArgs) Handles tc1.AfterLabelEdit
        ' Text that did not change needs no database write.
        If e.Label = e.Node.Text Then Exit Sub
        If e.Label = "" Then
            MessageBox.Show("An empty string is not a valid input!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        Else
            Dim iLevel As Integer = TreeCount(e.Node)
            If IsChild(NodComputers, e.Node) = False Then iLevel += 1
            Try
                Select Case iLevel
                    Case 2 'Computer/Group/User
                        'Update
                        e.Label = e.Label.ToUpper
                        ' The criterion's Data is stored in uppercase.
                        UpdateCriteriaData(CType(e.Node.Key, Integer), e.Label)
                    Case 4 ' Printers/Drives
                        If e.Node.Parent.Text = "Printers" Then
                            ' A share path like \\Server\Printer is stored as a network printer;
                            ' text that has a backslash but fails the check is refused, and text
                            ' without one may be stored as the local default printer.
                            If ValidPrintServer(e.Label) Then
                                Me.UpdatePrintServer(CType(e.Node.Key, Guid), e.Label, False)
                            Else
                                If e.Label.IndexOf("\") >= 0 Then
                                    MessageBox.Show("Invalid Print Server.  Please enter the path to the printer share.  e.g. \\Server\Printer", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    e.Cancel = True
                                Else
                                    Select Case MessageBox.Show("Is this the name of a local printer you want to make default?", "Update Printer", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                                        Case DialogResult.Yes
                                            Me.UpdatePrintServer(CType(e.Node.Key, Guid), e.Label, True)
                                        Case DialogResult.No
                                            'Cancel!
                                            MessageBox.Show("Invalid Print Server.  Please enter the path to the printer share.  e.g. \\Server\Printer", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            e.Cancel = True
                                        Case DialogResult.Cancel
                                            'Do Nothing
                                            e.Cancel = True
                                    End Select
                                End If

                            End If
                        End If
                        ' A parent can carry only one caption, so at most one of the printer and
                        ' drive blocks runs.
                        If e.Node.Parent.Text = "Mapped Drives" Then
                            If ValidDrive(e.Label) Then
                                ' Only the letter is stored: "i:\" is saved as "I" and the label
                                ' becomes "I:\".
                                Me.UpdateDrive(CType(e.Node.Key, Guid), e.Label.Substring(0, 1).ToUpper)
                                e.Label = e.Label.Substring(0, 1).ToUpper + ":\"
                            Else
                                MessageBox.Show("Invalid Input.  Please enter a valid drive letter. e.g. I:\")
                                e.Cancel = True
                            End If
                        End If
                    Case 5
                        ' A trailing backslash is removed first, so "\\srv\share\" is checked and
                        ' stored as "\\srv\share".
                        If e.Label.EndsWith("\") Then e.Label = e.Label.Substring(0, e.Label.Length - 1)
                        If e.Label.StartsWith("\\") Then
                            ' Existence is checked from this machine with the current user's
                            ' access, so a share that is unreachable from here also gives False
                            ' and leads to the confirmation below.
                            If System.IO.Directory.Exists(e.Label) Then
                                ' The path belongs to its parent drive's MappedDrives row, keyed
                                ' by the drive node's Guid.
                                Me.UpdateMappedUNC(CType(e.Node.Parent.Key, Guid), e.Label)
                            Else
                                If MessageBox.Show("UNC Path can not be validated.  Are you sure you want to update?", "WARNING", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                                    Me.UpdateMappedUNC(CType(e.Node.Parent.Key, Guid), e.Label)
                                Else
                                    e.Cancel = True
                                End If

                            End If
                        Else
                            MessageBox.Show("Invalid UNC Path. e.g. \\server\share", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            e.Cancel = True
                        End If

                End Select
            Catch ex As OleDbException
                ' Only database errors are caught here, and they keep the old label.
                MessageBox.Show("Error updating the database:" + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Accepts a string that starts with \\ and has exactly one more backslash after it. "\\srv\p1"
    ''' passes, with the next and last backslash both at index 5; "\\srv\p1\x" fails, 5 against 8;
    ''' "\\srv" fails, since IndexOf returns -1.
    ''' </summary>
    Private Function ValidPrintServer(ByVal PrintServer As String) As Boolean
        If PrintServer.StartsWith("\\") Then
            If PrintServer.Length >= 5 Then
                If PrintServer.IndexOf("\", 2) > 0 Then
                    If PrintServer.IndexOf("\", 2) = PrintServer.LastIndexOf("\") Then
                        Return True
                    End If
                End If
            End If
        End If
        Return False
    End Function
    Private Function ValidDrive(ByVal Drive As String) As Boolean

        ' The first character must exist, so an empty string cannot be passed; AfterLabelEdit
        ' refuses empty labels before calling this.
        If Not Char.IsLetter(Drive, 0) Then Return False
        ' "I", "I:" and "I:\" are accepted; any longer text is refused.
        Select Case Drive.Length
            Case 1
                Return True
            Case 2
                If Drive.Substring(1, 1) = ":" Then Return True
                Return False
            Case 3
                If Drive.Substring(1, 2) = ":\" Then Return True
                Return False
            Case Else
                Return False
        End Select
    End Function
    Private Sub UpdateMappedUNC(ByVal PK As Guid, ByVal UNC As String)
        ' The row is found by the drive's Guid PrimaryKey, the Key of the drive node.
        Dim strComm As String = "UPDATE MappedDrives SET NetworkPath = ? WHERE PrimaryKey = ?"
        Dim Cmd As New OleDbCommand(strComm, cn)
        Cmd.Parameters.Add("@P1", UNC)
        Cmd.Parameters.Add("@P2", PK)
        Cmd.ExecuteNonQuery()
    End Sub
    Private Sub UpdateDrive(ByVal PK As Guid, ByVal Drive As String)
        Dim strComm As String = "UPDATE MappedDrives SET Drive = ? WHERE PrimaryKey = ?"
        Dim Cmd As New OleDbCommand(strComm, cn)
        Cmd.Parameters.Add("@P1", Drive)
        Cmd.Parameters.Add("@P2", PK)
        Cmd.ExecuteNonQuery()
    End Sub
    Private Sub UpdatePrintServer(ByVal PK As Guid, ByVal PrintServer As String, ByVal LocalPrinter As Boolean)
        Dim Cmd As OleDbCommand
        Dim str As String
        ' Making a printer local also sets it as default in the same statement; a network printer
        ' is marked not local and its default flag is left as it was.
        If LocalPrinter Then
            str = "UPDATE Printers SET PrintServer = ?, LocalPrinter = 1, DefaultPrinter=1 WHERE PrimaryKey = ?"
        Else
            str = "UPDATE Printers SET PrintServer = ?, LocalPrinter = 0 WHERE PrimaryKey = ?"
        End If

        Cmd = New OleDbCommand(str, cn)
        Cmd.Parameters.Add("@P1", PrintServer)
        Cmd.Parameters.Add("@P2", PK)
        Cmd.ExecuteNonQuery()
    End Sub
    Private Sub UpdateCriteriaData(ByVal CID As Integer, ByVal Data As String)
        ' Computer, group and user names all live in Criteria.Data, keyed by CID.
        Dim strComm As String = "UPDATE Criteria SET Data = ? WHERE CID = ?"
        Dim Cmd As New OleDbCommand(strComm, cn)
        Cmd.Parameters.Add("@P1", Data)
        Cmd.Parameters.Add("@P2", CID)
        Cmd.ExecuteNonQuery()
    End Sub
End Class
