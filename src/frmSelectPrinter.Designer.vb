<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectPrinter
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
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tcPrinters As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents sb1 As System.Windows.Forms.StatusBar
    Friend WithEvents lblComputername As System.Windows.Forms.Label
    Friend WithEvents bttnAdd As System.Windows.Forms.Button
    Friend WithEvents bttnCancel As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboPrintServers As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSelectPrinter))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tcPrinters = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.sb1 = New System.Windows.Forms.StatusBar
        Me.lblComputername = New System.Windows.Forms.Label
        Me.bttnAdd = New System.Windows.Forms.Button
        Me.bttnCancel = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboPrintServers = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'tcPrinters
        '
        Me.tcPrinters.ColumnWidth = 5
        Me.tcPrinters.FocusNode = Nothing
        Me.tcPrinters.GroupFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tcPrinters.HotBackColor = System.Drawing.Color.Empty
        Me.tcPrinters.HotForeColor = System.Drawing.Color.Empty
        Me.tcPrinters.ImageList = Me.ImageList1
        Me.tcPrinters.LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.GroupOnly
        Me.tcPrinters.Location = New System.Drawing.Point(16, 72)
        Me.tcPrinters.Name = "tcPrinters"
        Me.tcPrinters.SelectedNode = Nothing
        Me.tcPrinters.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.tcPrinters.Size = New System.Drawing.Size(256, 136)
        Me.tcPrinters.TabIndex = 2
        '
        'sb1
        '
        Me.sb1.Location = New System.Drawing.Point(0, 257)
        Me.sb1.Name = "sb1"
        Me.sb1.Size = New System.Drawing.Size(290, 22)
        Me.sb1.TabIndex = 3
        '
        'lblComputername
        '
        Me.lblComputername.Location = New System.Drawing.Point(16, 8)
        Me.lblComputername.Name = "lblComputername"
        Me.lblComputername.TabIndex = 4
        Me.lblComputername.Text = "Computer Name:"
        '
        'bttnAdd
        '
        Me.bttnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnAdd.Location = New System.Drawing.Point(200, 224)
        Me.bttnAdd.Name = "bttnAdd"
        Me.bttnAdd.TabIndex = 5
        Me.bttnAdd.Text = "Add"
        '
        'bttnCancel
        '
        Me.bttnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnCancel.Location = New System.Drawing.Point(16, 224)
        Me.bttnCancel.Name = "bttnCancel"
        Me.bttnCancel.TabIndex = 6
        Me.bttnCancel.Text = "Cancel"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Printer Shares:"
        '
        'cboPrintServers
        '
        Me.cboPrintServers.Location = New System.Drawing.Point(16, 29)
        Me.cboPrintServers.Name = "cboPrintServers"
        Me.cboPrintServers.Size = New System.Drawing.Size(256, 21)
        Me.cboPrintServers.TabIndex = 8
        '
        'frmSelectPrinter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(290, 279)
        Me.Controls.Add(Me.cboPrintServers)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bttnCancel)
        Me.Controls.Add(Me.bttnAdd)
        Me.Controls.Add(Me.lblComputername)
        Me.Controls.Add(Me.sb1)
        Me.Controls.Add(Me.tcPrinters)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectPrinter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Printer"
        Me.ResumeLayout(False)

    End Sub
End Class
