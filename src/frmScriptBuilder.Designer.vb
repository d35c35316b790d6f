Partial Class frmScriptBuilder
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctxAdd As System.Windows.Forms.ContextMenu
    Friend WithEvents tc1 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents img1 As System.Windows.Forms.ImageList
    Friend WithEvents NodComputers As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodGroups As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodUsers As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodBegins As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodEnds As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodContains As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodEquals As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents cn As System.Data.OleDb.OleDbConnection
    Friend WithEvents ToolControl1 As Crownwood.DotNetMagic.Controls.ToolControl
    Friend WithEvents cmdAddPrinter As Crownwood.DotNetMagic.Controls.Command.ButtonCommand
    Friend WithEvents cmdAddDrive As Crownwood.DotNetMagic.Controls.Command.ButtonCommand
    Friend WithEvents cmdAddCustom As Crownwood.DotNetMagic.Controls.Command.ButtonCommand
    Friend WithEvents SeparatorCommand1 As Crownwood.DotNetMagic.Controls.Command.SeparatorCommand
    Friend WithEvents bttnCodeEditor As Crownwood.DotNetMagic.Controls.Command.ButtonCommand
    Friend WithEvents bttnBuildScript As Crownwood.DotNetMagic.Controls.Command.ButtonCommand
    Friend WithEvents bttnRunScript As Crownwood.DotNetMagic.Controls.Command.ButtonCommand
    Friend WithEvents bttnPreview As Crownwood.DotNetMagic.Controls.Command.ButtonCommand
    Friend WithEvents imgPopup As System.Windows.Forms.ImageList
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCombinedPath As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents pnlScriptSettings As System.Windows.Forms.Panel
    Friend WithEvents bttnCustomOpen As System.Windows.Forms.Button
    Friend WithEvents bttnCombinedOpen As System.Windows.Forms.Button
    Friend WithEvents bttnDriveOpen As System.Windows.Forms.Button
    Friend WithEvents bttnPrinterOpen As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCustomPath As System.Windows.Forms.TextBox
    Friend WithEvents txtDrivePath As System.Windows.Forms.TextBox
    Friend WithEvents txtPrinterPath As System.Windows.Forms.TextBox
    Friend WithEvents grpEditControls As System.Windows.Forms.GroupBox
    Friend WithEvents bttnCancel As System.Windows.Forms.Button
    Friend WithEvents imgButtons As System.Windows.Forms.ImageList
    Friend WithEvents bttnDelete As System.Windows.Forms.Button
    Friend WithEvents bttnNext As System.Windows.Forms.Button
    Friend WithEvents lblPos As System.Windows.Forms.Label
    Friend WithEvents bttnLast As System.Windows.Forms.Button
    Friend WithEvents bttnFirst As System.Windows.Forms.Button
    Friend WithEvents bttnBack As System.Windows.Forms.Button
    Friend WithEvents bttnAdd As System.Windows.Forms.Button
    Friend WithEvents bttnUpdate As System.Windows.Forms.Button
    Friend WithEvents bttnEdit As System.Windows.Forms.Button
    Friend WithEvents chkExplicit As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnError As System.Windows.Forms.CheckBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents bttnExit As System.Windows.Forms.Button
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents Menu1 As Crownwood.DotNetMagic.Menus.MenuControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmScriptBuilder))
        Dim appsett As New System.Configuration.AppSettingsReader()
        Me.ctxAdd = New System.Windows.Forms.ContextMenu
        Me.tc1 = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.img1 = New System.Windows.Forms.ImageList(Me.components)
        Me.NodComputers = New Crownwood.DotNetMagic.Controls.Node
        Me.nodBegins = New Crownwood.DotNetMagic.Controls.Node
        Me.nodEnds = New Crownwood.DotNetMagic.Controls.Node
        Me.nodContains = New Crownwood.DotNetMagic.Controls.Node
        Me.nodEquals = New Crownwood.DotNetMagic.Controls.Node
        Me.nodGroups = New Crownwood.DotNetMagic.Controls.Node
        Me.nodUsers = New Crownwood.DotNetMagic.Controls.Node
        Me.cn = New System.Data.OleDb.OleDbConnection
        Me.ToolControl1 = New Crownwood.DotNetMagic.Controls.ToolControl
        Me.cmdAddPrinter = New Crownwood.DotNetMagic.Controls.Command.ButtonCommand
        Me.cmdAddDrive = New Crownwood.DotNetMagic.Controls.Command.ButtonCommand
        Me.cmdAddCustom = New Crownwood.DotNetMagic.Controls.Command.ButtonCommand
        Me.SeparatorCommand1 = New Crownwood.DotNetMagic.Controls.Command.SeparatorCommand
        Me.bttnCodeEditor = New Crownwood.DotNetMagic.Controls.Command.ButtonCommand
        Me.bttnBuildScript = New Crownwood.DotNetMagic.Controls.Command.ButtonCommand
        Me.bttnRunScript = New Crownwood.DotNetMagic.Controls.Command.ButtonCommand
        Me.bttnPreview = New Crownwood.DotNetMagic.Controls.Command.ButtonCommand
        Me.imgPopup = New System.Windows.Forms.ImageList(Me.components)
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCombinedPath = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkAutoSave = New System.Windows.Forms.CheckBox
        Me.pnlScriptSettings = New System.Windows.Forms.Panel
        Me.bttnCustomOpen = New System.Windows.Forms.Button
        Me.bttnCombinedOpen = New System.Windows.Forms.Button
        Me.bttnDriveOpen = New System.Windows.Forms.Button
        Me.bttnPrinterOpen = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCustomPath = New System.Windows.Forms.TextBox
        Me.txtDrivePath = New System.Windows.Forms.TextBox
        Me.txtPrinterPath = New System.Windows.Forms.TextBox
        Me.grpEditControls = New System.Windows.Forms.GroupBox
        Me.bttnCancel = New System.Windows.Forms.Button
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.bttnDelete = New System.Windows.Forms.Button
        Me.bttnNext = New System.Windows.Forms.Button
        Me.lblPos = New System.Windows.Forms.Label
        Me.bttnLast = New System.Windows.Forms.Button
        Me.bttnFirst = New System.Windows.Forms.Button
        Me.bttnBack = New System.Windows.Forms.Button
        Me.bttnAdd = New System.Windows.Forms.Button
        Me.bttnUpdate = New System.Windows.Forms.Button
        Me.bttnEdit = New System.Windows.Forms.Button
        Me.chkExplicit = New System.Windows.Forms.CheckBox
        Me.chkOnError = New System.Windows.Forms.CheckBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.bttnExit = New System.Windows.Forms.Button
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.Menu1 = New Crownwood.DotNetMagic.Menus.MenuControl
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.ToolControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlScriptSettings.SuspendLayout()
        Me.grpEditControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'tc1
        '
        Me.tc1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left _
                    Or System.Windows.Forms.AnchorStyles.Right
        Me.tc1.BorderStyle = Crownwood.DotNetMagic.Controls.TreeBorderStyle.Themed
        Me.tc1.BoxBorderColor = System.Drawing.Color.Black
        Me.tc1.BoxDrawStyle = Crownwood.DotNetMagic.Controls.DrawStyle.Full3D
        Me.tc1.BoxInsideColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tc1.BoxVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Always
        Me.tc1.FocusNode = Nothing
        Me.tc1.GroupFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tc1.GroupGradientAngle = Crownwood.DotNetMagic.Controls.GradientDirection.RightToLeft
        Me.tc1.GroupGradientColoring = Crownwood.DotNetMagic.Controls.TreeGradientColoring.UseForeAndBackColors
        Me.tc1.HotBackColor = System.Drawing.Color.Empty
        Me.tc1.HotForeColor = System.Drawing.Color.Empty
        Me.tc1.ImageList = Me.img1
        Me.tc1.LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Always
        Me.tc1.Location = New System.Drawing.Point(0, 67)
        Me.tc1.Name = "tc1"
        Me.tc1.Nodes.AddRange(New Crownwood.DotNetMagic.Controls.Node() {Me.NodComputers, Me.nodGroups, Me.nodUsers})
        Me.tc1.SelectedNode = Nothing
        Me.tc1.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.tc1.Size = New System.Drawing.Size(360, 506)
        Me.tc1.TabIndex = 1
        Me.tc1.Text = "TreeControl1"
        Me.tc1.VerticalScrollbar = Crownwood.DotNetMagic.Controls.ScrollVisibility.Auto
        Me.tc1.ViewControllers = Crownwood.DotNetMagic.Controls.ViewControllers.Center
        '
        'img1
        '
        Me.img1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.img1.ImageSize = New System.Drawing.Size(16, 16)
        Me.img1.ImageStream = CType(resources.GetObject("img1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img1.TransparentColor = System.Drawing.Color.Transparent
        '
        'NodComputers
        '
        Me.NodComputers.BackColor = System.Drawing.SystemColors.Window
        Me.NodComputers.Checked = False
        Me.NodComputers.CheckStates = Crownwood.DotNetMagic.Controls.NodeCheckStates.Without
        Me.NodComputers.Expanded = True
        Me.NodComputers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NodComputers.Icon = CType(resources.GetObject("NodComputers.Icon"), System.Drawing.Icon)
        Me.NodComputers.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NodComputers.Nodes.AddRange(New Crownwood.DotNetMagic.Controls.Node() {Me.nodBegins, Me.nodEnds, Me.nodContains, Me.nodEquals})
        Me.NodComputers.Text = "Computers"
        '
        'nodBegins
        '
        Me.nodBegins.BackColor = System.Drawing.SystemColors.Window
        Me.nodBegins.Checked = False
        Me.nodBegins.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nodBegins.Image = CType(resources.GetObject("nodBegins.Image"), System.Drawing.Image)
        Me.nodBegins.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nodBegins.SelectedImageIndex = 0
        Me.nodBegins.Text = "Begins With"
        '
        'nodEnds
        '
        Me.nodEnds.BackColor = System.Drawing.SystemColors.Window
        Me.nodEnds.Checked = False
        Me.nodEnds.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nodEnds.Image = CType(resources.GetObject("nodEnds.Image"), System.Drawing.Image)
        Me.nodEnds.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nodEnds.Text = "Ends With"
        '
        'nodContains
        '
        Me.nodContains.BackColor = System.Drawing.SystemColors.Window
        Me.nodContains.Checked = False
        Me.nodContains.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nodContains.Image = CType(resources.GetObject("nodContains.Image"), System.Drawing.Image)
        Me.nodContains.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nodContains.Text = "Contains"
        '
        'nodEquals
        '
        Me.nodEquals.BackColor = System.Drawing.SystemColors.Window
        Me.nodEquals.Checked = False
        Me.nodEquals.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nodEquals.Image = CType(resources.GetObject("nodEquals.Image"), System.Drawing.Image)
        Me.nodEquals.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nodEquals.Text = "Equals"
        '
        'nodGroups
        '
        Me.nodGroups.BackColor = System.Drawing.SystemColors.Window
        Me.nodGroups.Checked = False
        Me.nodGroups.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nodGroups.Icon = CType(resources.GetObject("nodGroups.Icon"), System.Drawing.Icon)
        Me.nodGroups.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nodGroups.Text = "Groups"
        '
        'nodUsers
        '
        Me.nodUsers.BackColor = System.Drawing.SystemColors.Window
        Me.nodUsers.Checked = False
        Me.nodUsers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nodUsers.Icon = CType(resources.GetObject("nodUsers.Icon"), System.Drawing.Icon)
        Me.nodUsers.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nodUsers.Text = "Users"
        '
        'cn
        '
        Me.cn.ConnectionString = CType(appsett.GetValue("cn.ConnectionString", GetType(System.String)), String)
        '
        'ToolControl1
        '
        Me.ToolControl1.BackColor = System.Drawing.Color.DarkGray
        Me.ToolControl1.Commands.AddRange(New Crownwood.DotNetMagic.Controls.Command.CommandBase() {Me.cmdAddPrinter, Me.cmdAddDrive, Me.cmdAddCustom, Me.SeparatorCommand1, Me.bttnCodeEditor, Me.bttnBuildScript, Me.bttnRunScript, Me.bttnPreview})
        Me.ToolControl1.Location = New System.Drawing.Point(0, 25)
        Me.ToolControl1.Name = "ToolControl1"
        Me.ToolControl1.Size = New System.Drawing.Size(680, 42)
        Me.ToolControl1.TabIndex = 2
        '
        'cmdAddPrinter
        '
        Me.cmdAddPrinter.Image = CType(resources.GetObject("cmdAddPrinter.Image"), System.Drawing.Image)
        Me.cmdAddPrinter.Tag = Nothing
        Me.cmdAddPrinter.Text = ""
        '
        'cmdAddDrive
        '
        Me.cmdAddDrive.Image = CType(resources.GetObject("cmdAddDrive.Image"), System.Drawing.Image)
        Me.cmdAddDrive.Tag = Nothing
        Me.cmdAddDrive.Text = ""
        '
        'cmdAddCustom
        '
        Me.cmdAddCustom.Image = CType(resources.GetObject("cmdAddCustom.Image"), System.Drawing.Image)
        Me.cmdAddCustom.Tag = Nothing
        Me.cmdAddCustom.Text = ""
        '
        'SeparatorCommand1
        '
        Me.SeparatorCommand1.Tag = Nothing
        '
        'bttnCodeEditor
        '
        Me.bttnCodeEditor.Image = CType(resources.GetObject("bttnCodeEditor.Image"), System.Drawing.Image)
        Me.bttnCodeEditor.Tag = Nothing
        Me.bttnCodeEditor.Text = ""
        Me.bttnCodeEditor.Tooltip = "Code Editor"
        '
        'bttnBuildScript
        '
        Me.bttnBuildScript.Image = CType(resources.GetObject("bttnBuildScript.Image"), System.Drawing.Image)
        Me.bttnBuildScript.Tag = Nothing
        Me.bttnBuildScript.Text = ""
        Me.bttnBuildScript.Tooltip = "Build Script"
        '
        'bttnRunScript
        '
        Me.bttnRunScript.Image = CType(resources.GetObject("bttnRunScript.Image"), System.Drawing.Image)
        Me.bttnRunScript.Tag = Nothing
        Me.bttnRunScript.Text = ""
        Me.bttnRunScript.Tooltip = "Run Script"
        '
        'bttnPreview
        '
        Me.bttnPreview.Image = CType(resources.GetObject("bttnPreview.Image"), System.Drawing.Image)
        Me.bttnPreview.Tag = Nothing
        Me.bttnPreview.Text = ""
        Me.bttnPreview.Tooltip = "Preview Script"
        '
        'imgPopup
        '
        Me.imgPopup.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgPopup.ImageStream = CType(resources.GetObject("imgPopup.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgPopup.TransparentColor = System.Drawing.Color.Transparent
        '
        'txtDescription
        '
        Me.txtDescription.Enabled = False
        Me.txtDescription.Location = New System.Drawing.Point(96, 56)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(200, 20)
        Me.txtDescription.TabIndex = 1
        Me.txtDescription.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Description:"
        '
        'txtCombinedPath
        '
        Me.txtCombinedPath.Enabled = False
        Me.txtCombinedPath.Location = New System.Drawing.Point(96, 184)
        Me.txtCombinedPath.MaxLength = 500
        Me.txtCombinedPath.Name = "txtCombinedPath"
        Me.txtCombinedPath.Size = New System.Drawing.Size(180, 20)
        Me.txtCombinedPath.TabIndex = 8
        Me.txtCombinedPath.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 184)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Combined Script:"
        '
        'chkAutoSave
        '
        Me.chkAutoSave.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAutoSave.Enabled = False
        Me.chkAutoSave.Location = New System.Drawing.Point(8, 272)
        Me.chkAutoSave.Name = "chkAutoSave"
        Me.chkAutoSave.Size = New System.Drawing.Size(288, 24)
        Me.chkAutoSave.TabIndex = 12
        Me.chkAutoSave.Text = "Auto Build"
        '
        'pnlScriptSettings
        '
        Me.pnlScriptSettings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlScriptSettings.Controls.Add(Me.bttnCustomOpen)
        Me.pnlScriptSettings.Controls.Add(Me.bttnCombinedOpen)
        Me.pnlScriptSettings.Controls.Add(Me.bttnDriveOpen)
        Me.pnlScriptSettings.Controls.Add(Me.bttnPrinterOpen)
        Me.pnlScriptSettings.Controls.Add(Me.Label6)
        Me.pnlScriptSettings.Controls.Add(Me.Label5)
        Me.pnlScriptSettings.Controls.Add(Me.Label1)
        Me.pnlScriptSettings.Controls.Add(Me.txtCustomPath)
        Me.pnlScriptSettings.Controls.Add(Me.txtDrivePath)
        Me.pnlScriptSettings.Controls.Add(Me.txtPrinterPath)
        Me.pnlScriptSettings.Controls.Add(Me.grpEditControls)
        Me.pnlScriptSettings.Controls.Add(Me.chkExplicit)
        Me.pnlScriptSettings.Controls.Add(Me.chkOnError)
        Me.pnlScriptSettings.Controls.Add(Me.txtName)
        Me.pnlScriptSettings.Controls.Add(Me.Label4)
        Me.pnlScriptSettings.Controls.Add(Me.txtCombinedPath)
        Me.pnlScriptSettings.Controls.Add(Me.txtDescription)
        Me.pnlScriptSettings.Controls.Add(Me.chkAutoSave)
        Me.pnlScriptSettings.Controls.Add(Me.Label2)
        Me.pnlScriptSettings.Controls.Add(Me.Label3)
        Me.pnlScriptSettings.Controls.Add(Me.bttnExit)
        Me.pnlScriptSettings.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlScriptSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlScriptSettings.Location = New System.Drawing.Point(360, 67)
        Me.pnlScriptSettings.Name = "pnlScriptSettings"
        Me.pnlScriptSettings.Size = New System.Drawing.Size(320, 506)
        Me.pnlScriptSettings.TabIndex = 13
        '
        'bttnCustomOpen
        '
        Me.bttnCustomOpen.BackColor = System.Drawing.SystemColors.Control
        Me.bttnCustomOpen.Enabled = False
        Me.bttnCustomOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnCustomOpen.Image = CType(resources.GetObject("bttnCustomOpen.Image"), System.Drawing.Image)
        Me.bttnCustomOpen.Location = New System.Drawing.Point(275, 152)
        Me.bttnCustomOpen.Name = "bttnCustomOpen"
        Me.bttnCustomOpen.Size = New System.Drawing.Size(20, 20)
        Me.bttnCustomOpen.TabIndex = 7
        '
        'bttnCombinedOpen
        '
        Me.bttnCombinedOpen.BackColor = System.Drawing.SystemColors.Control
        Me.bttnCombinedOpen.Enabled = False
        Me.bttnCombinedOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnCombinedOpen.Image = CType(resources.GetObject("bttnCombinedOpen.Image"), System.Drawing.Image)
        Me.bttnCombinedOpen.Location = New System.Drawing.Point(275, 184)
        Me.bttnCombinedOpen.Name = "bttnCombinedOpen"
        Me.bttnCombinedOpen.Size = New System.Drawing.Size(20, 20)
        Me.bttnCombinedOpen.TabIndex = 9
        '
        'bttnDriveOpen
        '
        Me.bttnDriveOpen.BackColor = System.Drawing.SystemColors.Control
        Me.bttnDriveOpen.Enabled = False
        Me.bttnDriveOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnDriveOpen.Image = CType(resources.GetObject("bttnDriveOpen.Image"), System.Drawing.Image)
        Me.bttnDriveOpen.Location = New System.Drawing.Point(275, 120)
        Me.bttnDriveOpen.Name = "bttnDriveOpen"
        Me.bttnDriveOpen.Size = New System.Drawing.Size(20, 20)
        Me.bttnDriveOpen.TabIndex = 5
        '
        'bttnPrinterOpen
        '
        Me.bttnPrinterOpen.BackColor = System.Drawing.SystemColors.Control
        Me.bttnPrinterOpen.Enabled = False
        Me.bttnPrinterOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnPrinterOpen.Image = CType(resources.GetObject("bttnPrinterOpen.Image"), System.Drawing.Image)
        Me.bttnPrinterOpen.Location = New System.Drawing.Point(275, 88)
        Me.bttnPrinterOpen.Name = "bttnPrinterOpen"
        Me.bttnPrinterOpen.Size = New System.Drawing.Size(20, 20)
        Me.bttnPrinterOpen.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 23)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Custom Script"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 32)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Drives Script:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 23)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Printer Script:"
        '
        'txtCustomPath
        '
        Me.txtCustomPath.Enabled = False
        Me.txtCustomPath.Location = New System.Drawing.Point(96, 152)
        Me.txtCustomPath.MaxLength = 500
        Me.txtCustomPath.Name = "txtCustomPath"
        Me.txtCustomPath.Size = New System.Drawing.Size(180, 20)
        Me.txtCustomPath.TabIndex = 6
        Me.txtCustomPath.Text = ""
        '
        'txtDrivePath
        '
        Me.txtDrivePath.Enabled = False
        Me.txtDrivePath.Location = New System.Drawing.Point(96, 120)
        Me.txtDrivePath.MaxLength = 500
        Me.txtDrivePath.Name = "txtDrivePath"
        Me.txtDrivePath.Size = New System.Drawing.Size(180, 20)
        Me.txtDrivePath.TabIndex = 4
        Me.txtDrivePath.Text = ""
        '
        'txtPrinterPath
        '
        Me.txtPrinterPath.Enabled = False
        Me.txtPrinterPath.Location = New System.Drawing.Point(96, 88)
        Me.txtPrinterPath.MaxLength = 500
        Me.txtPrinterPath.Name = "txtPrinterPath"
        Me.txtPrinterPath.Size = New System.Drawing.Size(180, 20)
        Me.txtPrinterPath.TabIndex = 2
        Me.txtPrinterPath.Text = ""
        '
        'grpEditControls
        '
        Me.grpEditControls.Controls.Add(Me.bttnCancel)
        Me.grpEditControls.Controls.Add(Me.bttnDelete)
        Me.grpEditControls.Controls.Add(Me.bttnNext)
        Me.grpEditControls.Controls.Add(Me.lblPos)
        Me.grpEditControls.Controls.Add(Me.bttnLast)
        Me.grpEditControls.Controls.Add(Me.bttnFirst)
        Me.grpEditControls.Controls.Add(Me.bttnBack)
        Me.grpEditControls.Controls.Add(Me.bttnAdd)
        Me.grpEditControls.Controls.Add(Me.bttnUpdate)
        Me.grpEditControls.Controls.Add(Me.bttnEdit)
        Me.grpEditControls.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpEditControls.Location = New System.Drawing.Point(16, 336)
        Me.grpEditControls.Name = "grpEditControls"
        Me.grpEditControls.Size = New System.Drawing.Size(288, 120)
        Me.grpEditControls.TabIndex = 13
        Me.grpEditControls.TabStop = False
        '
        'bttnCancel
        '
        Me.bttnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.bttnCancel.Enabled = False
        Me.bttnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bttnCancel.ImageIndex = 8
        Me.bttnCancel.ImageList = Me.imgButtons
        Me.bttnCancel.Location = New System.Drawing.Point(29, 50)
        Me.bttnCancel.Name = "bttnCancel"
        Me.bttnCancel.Size = New System.Drawing.Size(72, 24)
        Me.bttnCancel.TabIndex = 3
        Me.bttnCancel.Text = "Cancel"
        Me.bttnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imgButtons
        '
        Me.imgButtons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgButtons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgButtons.ImageStream = CType(resources.GetObject("imgButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtons.TransparentColor = System.Drawing.Color.Transparent
        '
        'bttnDelete
        '
        Me.bttnDelete.BackColor = System.Drawing.SystemColors.Control
        Me.bttnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bttnDelete.ImageIndex = 4
        Me.bttnDelete.ImageList = Me.imgButtons
        Me.bttnDelete.Location = New System.Drawing.Point(189, 50)
        Me.bttnDelete.Name = "bttnDelete"
        Me.bttnDelete.Size = New System.Drawing.Size(72, 24)
        Me.bttnDelete.TabIndex = 4
        Me.bttnDelete.Text = "Delete"
        Me.bttnDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bttnNext
        '
        Me.bttnNext.BackColor = System.Drawing.SystemColors.Control
        Me.bttnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnNext.ImageIndex = 3
        Me.bttnNext.ImageList = Me.imgButtons
        Me.bttnNext.Location = New System.Drawing.Point(189, 82)
        Me.bttnNext.Name = "bttnNext"
        Me.bttnNext.Size = New System.Drawing.Size(36, 23)
        Me.bttnNext.TabIndex = 7
        '
        'lblPos
        '
        Me.lblPos.BackColor = System.Drawing.SystemColors.Control
        Me.lblPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPos.Location = New System.Drawing.Point(100, 82)
        Me.lblPos.Name = "lblPos"
        Me.lblPos.Size = New System.Drawing.Size(90, 23)
        Me.lblPos.TabIndex = 20
        Me.lblPos.Text = "0 / 0"
        Me.lblPos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bttnLast
        '
        Me.bttnLast.BackColor = System.Drawing.SystemColors.Control
        Me.bttnLast.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnLast.ImageIndex = 1
        Me.bttnLast.ImageList = Me.imgButtons
        Me.bttnLast.Location = New System.Drawing.Point(224, 82)
        Me.bttnLast.Name = "bttnLast"
        Me.bttnLast.Size = New System.Drawing.Size(37, 23)
        Me.bttnLast.TabIndex = 8
        '
        'bttnFirst
        '
        Me.bttnFirst.BackColor = System.Drawing.SystemColors.Control
        Me.bttnFirst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnFirst.ImageIndex = 0
        Me.bttnFirst.ImageList = Me.imgButtons
        Me.bttnFirst.Location = New System.Drawing.Point(29, 82)
        Me.bttnFirst.Name = "bttnFirst"
        Me.bttnFirst.Size = New System.Drawing.Size(37, 23)
        Me.bttnFirst.TabIndex = 5
        '
        'bttnBack
        '
        Me.bttnBack.BackColor = System.Drawing.SystemColors.Control
        Me.bttnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnBack.ImageIndex = 2
        Me.bttnBack.ImageList = Me.imgButtons
        Me.bttnBack.Location = New System.Drawing.Point(65, 82)
        Me.bttnBack.Name = "bttnBack"
        Me.bttnBack.Size = New System.Drawing.Size(36, 23)
        Me.bttnBack.TabIndex = 6
        '
        'bttnAdd
        '
        Me.bttnAdd.BackColor = System.Drawing.SystemColors.Control
        Me.bttnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bttnAdd.ImageIndex = 6
        Me.bttnAdd.ImageList = Me.imgButtons
        Me.bttnAdd.Location = New System.Drawing.Point(29, 18)
        Me.bttnAdd.Name = "bttnAdd"
        Me.bttnAdd.Size = New System.Drawing.Size(72, 24)
        Me.bttnAdd.TabIndex = 0
        Me.bttnAdd.Text = "Add"
        '
        'bttnUpdate
        '
        Me.bttnUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.bttnUpdate.Enabled = False
        Me.bttnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bttnUpdate.ImageIndex = 7
        Me.bttnUpdate.ImageList = Me.imgButtons
        Me.bttnUpdate.Location = New System.Drawing.Point(189, 18)
        Me.bttnUpdate.Name = "bttnUpdate"
        Me.bttnUpdate.Size = New System.Drawing.Size(72, 24)
        Me.bttnUpdate.TabIndex = 2
        Me.bttnUpdate.Text = "Update"
        Me.bttnUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bttnEdit
        '
        Me.bttnEdit.BackColor = System.Drawing.SystemColors.Control
        Me.bttnEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bttnEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bttnEdit.ImageIndex = 5
        Me.bttnEdit.ImageList = Me.imgButtons
        Me.bttnEdit.Location = New System.Drawing.Point(109, 18)
        Me.bttnEdit.Name = "bttnEdit"
        Me.bttnEdit.Size = New System.Drawing.Size(72, 24)
        Me.bttnEdit.TabIndex = 1
        Me.bttnEdit.Text = "Edit"
        '
        'chkExplicit
        '
        Me.chkExplicit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkExplicit.Enabled = False
        Me.chkExplicit.Location = New System.Drawing.Point(8, 248)
        Me.chkExplicit.Name = "chkExplicit"
        Me.chkExplicit.Size = New System.Drawing.Size(288, 24)
        Me.chkExplicit.TabIndex = 11
        Me.chkExplicit.Text = "OPTION EXPLICIT"
        '
        'chkOnError
        '
        Me.chkOnError.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOnError.Enabled = False
        Me.chkOnError.Location = New System.Drawing.Point(8, 216)
        Me.chkOnError.Name = "chkOnError"
        Me.chkOnError.Size = New System.Drawing.Size(288, 24)
        Me.chkOnError.TabIndex = 10
        Me.chkOnError.Text = "ON ERROR RESUME NEXT"
        '
        'txtName
        '
        Me.txtName.Enabled = False
        Me.txtName.Location = New System.Drawing.Point(96, 24)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(200, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Script Name:"
        '
        'bttnExit
        '
        Me.bttnExit.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.bttnExit.BackColor = System.Drawing.SystemColors.Control
        Me.bttnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnExit.Location = New System.Drawing.Point(224, 464)
        Me.bttnExit.Name = "bttnExit"
        Me.bttnExit.TabIndex = 14
        Me.bttnExit.Text = "Exit"
        '
        'imgMenu
        '
        Me.imgMenu.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgMenu.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Transparent
        '
        'Menu1
        '
        Me.Menu1.AllowLayered = True
        Me.Menu1.AnimateStyle = Crownwood.DotNetMagic.Menus.Animation.RollVerPositive
        Me.Menu1.AnimateTime = 100
        Me.Menu1.BackColor = System.Drawing.Color.DarkGray
        Me.Menu1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Menu1.Direction = Crownwood.DotNetMagic.Common.LayoutDirection.Horizontal
        Me.Menu1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Menu1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.Menu1.HighlightTextColor = System.Drawing.SystemColors.MenuText
        Me.Menu1.IgnoreF10 = False
        Me.Menu1.Location = New System.Drawing.Point(0, 0)
        Me.Menu1.Name = "Menu1"
        Me.Menu1.Size = New System.Drawing.Size(680, 25)
        Me.Menu1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE
        Me.Menu1.TabIndex = 15
        Me.Menu1.TabStop = False
        Me.Menu1.Text = "MenuControl1"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 2000
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "ScriptBuilder.chm"
        '
        'frmScriptBuilder
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(680, 573)
        Me.Controls.Add(Me.pnlScriptSettings)
        Me.Controls.Add(Me.tc1)
        Me.Controls.Add(Me.ToolControl1)
        Me.Controls.Add(Me.Menu1)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(688, 600)
        Me.Name = "frmScriptBuilder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Script Builder"
        CType(Me.ToolControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlScriptSettings.ResumeLayout(False)
        Me.grpEditControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
