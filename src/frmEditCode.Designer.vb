Partial Class frmEditCode
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents tc1 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents nodLocal As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodGlobal As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents img1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolControl1 As Crownwood.DotNetMagic.Controls.ToolControl
    Friend WithEvents bttnPreview As Crownwood.DotNetMagic.Controls.Command.ButtonCommand
    Friend WithEvents bttnExit As System.Windows.Forms.Button
    Friend WithEvents bttnRunScript As Crownwood.DotNetMagic.Controls.Command.ButtonCommand
    Friend WithEvents nodLocalCustomHeader As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodGlobalCustomHeader As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodLocalCustomFooter As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodGlobalCustomFooter As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodLocalFooter As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodGlobalFooter As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodLocalCustomFunctions As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodGlobalCustomFunctions As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents bttnAddCustom As Crownwood.DotNetMagic.Controls.Command.ButtonCommand
    Friend WithEvents SeparatorCommand1 As Crownwood.DotNetMagic.Controls.Command.SeparatorCommand
    Friend WithEvents bttnDeleteCode As Crownwood.DotNetMagic.Controls.Command.ButtonCommand
    Friend WithEvents nodLocalHeader As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents nodGlobalHeader As Crownwood.DotNetMagic.Controls.Node
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEditCode))
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.tc1 = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.nodLocal = New Crownwood.DotNetMagic.Controls.Node
        Me.nodLocalHeader = New Crownwood.DotNetMagic.Controls.Node
        Me.nodLocalFooter = New Crownwood.DotNetMagic.Controls.Node
        Me.nodLocalCustomFooter = New Crownwood.DotNetMagic.Controls.Node
        Me.nodLocalCustomHeader = New Crownwood.DotNetMagic.Controls.Node
        Me.nodLocalCustomFunctions = New Crownwood.DotNetMagic.Controls.Node
        Me.nodGlobal = New Crownwood.DotNetMagic.Controls.Node
        Me.nodGlobalHeader = New Crownwood.DotNetMagic.Controls.Node
        Me.nodGlobalFooter = New Crownwood.DotNetMagic.Controls.Node
        Me.nodGlobalCustomHeader = New Crownwood.DotNetMagic.Controls.Node
        Me.nodGlobalCustomFooter = New Crownwood.DotNetMagic.Controls.Node
        Me.nodGlobalCustomFunctions = New Crownwood.DotNetMagic.Controls.Node
        Me.img1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolControl1 = New Crownwood.DotNetMagic.Controls.ToolControl
        Me.bttnAddCustom = New Crownwood.DotNetMagic.Controls.Command.ButtonCommand
        Me.bttnDeleteCode = New Crownwood.DotNetMagic.Controls.Command.ButtonCommand
        Me.SeparatorCommand1 = New Crownwood.DotNetMagic.Controls.Command.SeparatorCommand
        Me.bttnPreview = New Crownwood.DotNetMagic.Controls.Command.ButtonCommand
        Me.bttnRunScript = New Crownwood.DotNetMagic.Controls.Command.ButtonCommand
        Me.bttnExit = New System.Windows.Forms.Button
        CType(Me.ToolControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtCode
        '
        Me.txtCode.AcceptsTab = True
        Me.txtCode.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCode.Enabled = False
        Me.txtCode.Location = New System.Drawing.Point(216, 42)
        Me.txtCode.Multiline = True
        Me.txtCode.Name = "txtCode"
        Me.txtCode.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCode.Size = New System.Drawing.Size(600, 408)
        Me.txtCode.TabIndex = 0
        Me.txtCode.Text = ""
        Me.txtCode.WordWrap = False

        '
        'tc1
        '
        Me.tc1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tc1.FocusNode = Nothing
        Me.tc1.GroupFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tc1.HotBackColor = System.Drawing.Color.Empty
        Me.tc1.HotForeColor = System.Drawing.Color.Empty
        Me.tc1.LabelEdit = False
        Me.tc1.Location = New System.Drawing.Point(-1, 42)
        Me.tc1.Name = "tc1"
        Me.tc1.Nodes.AddRange(New Crownwood.DotNetMagic.Controls.Node() {Me.nodLocal, Me.nodGlobal})
        Me.tc1.SelectedNode = Nothing
        Me.tc1.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.tc1.Size = New System.Drawing.Size(216, 408)
        Me.tc1.TabIndex = 1
        Me.tc1.Text = "TreeControl1"
        Me.tc1.ViewControllers = Crownwood.DotNetMagic.Controls.ViewControllers.Group
        '
        'nodLocal
        '
        Me.nodLocal.BackColor = System.Drawing.SystemColors.Window
        Me.nodLocal.Checked = False
        Me.nodLocal.Expanded = True
        Me.nodLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nodLocal.Image = CType(resources.GetObject("nodLocal.Image"), System.Drawing.Image)
        Me.nodLocal.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nodLocal.Nodes.AddRange(New Crownwood.DotNetMagic.Controls.Node() {Me.nodLocalHeader, Me.nodLocalFooter, Me.nodLocalCustomFooter, Me.nodLocalCustomHeader, Me.nodLocalCustomFunctions})
        Me.nodLocal.Text = "This Script"
        '
        'nodLocalHeader
        '
        Me.nodLocalHeader.Checked = False
        Me.nodLocalHeader.Text = "Header"
        '
        'nodLocalFooter
        '
        Me.nodLocalFooter.Checked = False
        Me.nodLocalFooter.Text = "Footer"
        '
        'nodLocalCustomFooter
        '
        Me.nodLocalCustomFooter.Checked = False
        Me.nodLocalCustomFooter.Text = "Custom Footer"
        '
        'nodLocalCustomHeader
        '
        Me.nodLocalCustomHeader.Checked = False
        Me.nodLocalCustomHeader.Text = "Custom Header"
        '
        'nodLocalCustomFunctions
        '
        Me.nodLocalCustomFunctions.Checked = False
        Me.nodLocalCustomFunctions.Text = "Custom Functions"
        '
        'nodGlobal
        '
        Me.nodGlobal.BackColor = System.Drawing.SystemColors.Window
        Me.nodGlobal.Checked = False
        Me.nodGlobal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nodGlobal.Image = CType(resources.GetObject("nodGlobal.Image"), System.Drawing.Image)
        Me.nodGlobal.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nodGlobal.Nodes.AddRange(New Crownwood.DotNetMagic.Controls.Node() {Me.nodGlobalHeader, Me.nodGlobalFooter, Me.nodGlobalCustomHeader, Me.nodGlobalCustomFooter, Me.nodGlobalCustomFunctions})
        Me.nodGlobal.Text = "Global (All Scripts)"
        '
        'nodGlobalHeader
        '
        Me.nodGlobalHeader.BackColor = System.Drawing.SystemColors.Window
        Me.nodGlobalHeader.Checked = False
        Me.nodGlobalHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nodGlobalHeader.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nodGlobalHeader.Text = "Header"
        '
        'nodGlobalFooter
        '
        Me.nodGlobalFooter.Checked = False
        Me.nodGlobalFooter.Text = "Footer"
        '
        'nodGlobalCustomHeader
        '
        Me.nodGlobalCustomHeader.Checked = False
        Me.nodGlobalCustomHeader.Text = "Custom Header"
        '
        'nodGlobalCustomFooter
        '
        Me.nodGlobalCustomFooter.Checked = False
        Me.nodGlobalCustomFooter.Text = "Custom Footer"
        '
        'nodGlobalCustomFunctions
        '
        Me.nodGlobalCustomFunctions.Checked = False
        Me.nodGlobalCustomFunctions.Text = "Custom Functions"
        '
        'img1
        '
        Me.img1.ImageSize = New System.Drawing.Size(16, 16)
        Me.img1.ImageStream = CType(resources.GetObject("img1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolControl1
        '
        Me.ToolControl1.BackColor = System.Drawing.Color.DarkGray
        Me.ToolControl1.Commands.AddRange(New Crownwood.DotNetMagic.Controls.Command.CommandBase() {Me.bttnAddCustom, Me.bttnDeleteCode, Me.SeparatorCommand1, Me.bttnPreview, Me.bttnRunScript})
        Me.ToolControl1.Location = New System.Drawing.Point(0, 0)
        Me.ToolControl1.Name = "ToolControl1"
        Me.ToolControl1.Size = New System.Drawing.Size(816, 42)
        Me.ToolControl1.TabIndex = 2
        '
        'bttnAddCustom
        '
        Me.bttnAddCustom.Image = CType(resources.GetObject("bttnAddCustom.Image"), System.Drawing.Image)
        Me.bttnAddCustom.Tag = Nothing
        Me.bttnAddCustom.Text = ""
        Me.bttnAddCustom.Tooltip = "Add Custom Function"
        '
        'bttnDeleteCode
        '
        Me.bttnDeleteCode.Enabled = False
        Me.bttnDeleteCode.Image = CType(resources.GetObject("bttnDeleteCode.Image"), System.Drawing.Image)
        Me.bttnDeleteCode.Tag = Nothing
        Me.bttnDeleteCode.Text = ""
        Me.bttnDeleteCode.Tooltip = "Delete Code"
        '
        'SeparatorCommand1
        '
        Me.SeparatorCommand1.Tag = Nothing
        '
        'bttnPreview
        '
        Me.bttnPreview.Image = CType(resources.GetObject("bttnPreview.Image"), System.Drawing.Image)
        Me.bttnPreview.Tag = Nothing
        Me.bttnPreview.Text = ""
        Me.bttnPreview.Tooltip = "Script Preview"
        '
        'bttnRunScript
        '
        Me.bttnRunScript.Image = CType(resources.GetObject("bttnRunScript.Image"), System.Drawing.Image)
        Me.bttnRunScript.Tag = Nothing
        Me.bttnRunScript.Text = ""
        Me.bttnRunScript.Tooltip = "Run Script"
        '
        'bttnExit
        '
        Me.bttnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bttnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnExit.Location = New System.Drawing.Point(728, 480)
        Me.bttnExit.Name = "bttnExit"
        Me.bttnExit.TabIndex = 3
        Me.bttnExit.Text = "Exit"
        '
        'frmEditCode
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(816, 525)
        Me.Controls.Add(Me.bttnExit)
        Me.Controls.Add(Me.ToolControl1)
        Me.Controls.Add(Me.tc1)
        Me.Controls.Add(Me.txtCode)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(448, 272)
        Me.Name = "frmEditCode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Code Editior"
        CType(Me.ToolControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
