Partial Class frmAdd
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkComputer As System.Windows.Forms.CheckBox
    Friend WithEvents chkGroup As System.Windows.Forms.CheckBox
    Friend WithEvents chkUser As System.Windows.Forms.CheckBox
    Friend WithEvents lblComputerName As System.Windows.Forms.Label
    Friend WithEvents txtComputerName As System.Windows.Forms.TextBox
    Friend WithEvents cboPrintServer As System.Windows.Forms.ComboBox
    Friend WithEvents pnlPrinter As System.Windows.Forms.Panel
    Friend WithEvents cboDrive As System.Windows.Forms.ComboBox
    Friend WithEvents txtUNC As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlMapped As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cboGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlGroup As System.Windows.Forms.Panel
    Friend WithEvents pnlComputer As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents bttnAddDrive As System.Windows.Forms.Button
    Friend WithEvents pnlUser As System.Windows.Forms.Panel
    Friend WithEvents bttnAddPrinter As System.Windows.Forms.Button
    Friend WithEvents pnlCode As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboFlag As System.Windows.Forms.ComboBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents chkDefault As System.Windows.Forms.CheckBox
    Friend WithEvents picScript As System.Windows.Forms.PictureBox
    Friend WithEvents picDrive As System.Windows.Forms.PictureBox
    Friend WithEvents picPrinter As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents cboCustom As System.Windows.Forms.ComboBox
    Friend WithEvents bttnAddCustom As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cboPrinterType As System.Windows.Forms.ComboBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents txtPrinterName As System.Windows.Forms.TextBox
    Friend WithEvents bttnBrowse As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdd))
        Me.chkComputer = New System.Windows.Forms.CheckBox
        Me.chkGroup = New System.Windows.Forms.CheckBox
        Me.chkUser = New System.Windows.Forms.CheckBox
        Me.cboFlag = New System.Windows.Forms.ComboBox
        Me.lblComputerName = New System.Windows.Forms.Label
        Me.txtComputerName = New System.Windows.Forms.TextBox
        Me.cboPrintServer = New System.Windows.Forms.ComboBox
        Me.lblPrinter = New System.Windows.Forms.Label
        Me.chkDefault = New System.Windows.Forms.CheckBox
        Me.pnlPrinter = New System.Windows.Forms.Panel
        Me.txtPrinterName = New System.Windows.Forms.TextBox
        Me.cboPrinterType = New System.Windows.Forms.ComboBox
        Me.bttnBrowse = New System.Windows.Forms.Button
        Me.lblType = New System.Windows.Forms.Label
        Me.cboDrive = New System.Windows.Forms.ComboBox
        Me.txtUNC = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlMapped = New System.Windows.Forms.Panel
        Me.bttnAddPrinter = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cboGroup = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnlGroup = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.pnlComputer = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.pnlUser = New System.Windows.Forms.Panel
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.bttnAddDrive = New System.Windows.Forms.Button
        Me.pnlCode = New System.Windows.Forms.Panel
        Me.cboCustom = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.picScript = New System.Windows.Forms.PictureBox
        Me.picDrive = New System.Windows.Forms.PictureBox
        Me.picPrinter = New System.Windows.Forms.PictureBox
        Me.bttnAddCustom = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlPrinter.SuspendLayout()
        Me.pnlMapped.SuspendLayout()
        Me.pnlGroup.SuspendLayout()
        Me.pnlComputer.SuspendLayout()
        Me.pnlUser.SuspendLayout()
        Me.pnlCode.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkComputer
        '
        Me.chkComputer.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkComputer.BackColor = System.Drawing.Color.White
        Me.chkComputer.Checked = True
        Me.chkComputer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkComputer.ForeColor = System.Drawing.Color.Black
        Me.chkComputer.Image = CType(resources.GetObject("chkComputer.Image"), System.Drawing.Image)
        Me.chkComputer.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkComputer.Location = New System.Drawing.Point(16, 16)
        Me.chkComputer.Name = "chkComputer"
        Me.chkComputer.Size = New System.Drawing.Size(75, 56)
        Me.chkComputer.TabIndex = 1
        Me.chkComputer.Text = "Computer"
        Me.chkComputer.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.chkComputer, "By ComputerName")
        '
        'chkGroup
        '
        Me.chkGroup.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkGroup.BackColor = System.Drawing.Color.DimGray
        Me.chkGroup.ForeColor = System.Drawing.Color.White
        Me.chkGroup.Image = CType(resources.GetObject("chkGroup.Image"), System.Drawing.Image)
        Me.chkGroup.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkGroup.Location = New System.Drawing.Point(120, 16)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.Size = New System.Drawing.Size(75, 56)
        Me.chkGroup.TabIndex = 2
        Me.chkGroup.Text = "Group"
        Me.chkGroup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.chkGroup, "By Group")
        '
        'chkUser
        '
        Me.chkUser.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkUser.BackColor = System.Drawing.Color.DimGray
        Me.chkUser.ForeColor = System.Drawing.Color.White
        Me.chkUser.Image = CType(resources.GetObject("chkUser.Image"), System.Drawing.Image)
        Me.chkUser.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkUser.Location = New System.Drawing.Point(224, 16)
        Me.chkUser.Name = "chkUser"
        Me.chkUser.Size = New System.Drawing.Size(75, 56)
        Me.chkUser.TabIndex = 3
        Me.chkUser.Text = "User"
        Me.chkUser.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.chkUser, "By User")
        '
        'cboFlag
        '
        Me.cboFlag.Items.AddRange(New Object() {"Begins With", "Ends With", "Contains", "Equals"})
        Me.cboFlag.Location = New System.Drawing.Point(8, 40)
        Me.cboFlag.Name = "cboFlag"
        Me.cboFlag.Size = New System.Drawing.Size(80, 21)
        Me.cboFlag.TabIndex = 1
        '
        'lblComputerName
        '
        Me.lblComputerName.Location = New System.Drawing.Point(40, 16)
        Me.lblComputerName.Name = "lblComputerName"
        Me.lblComputerName.TabIndex = 4
        Me.lblComputerName.Text = "Computer Name:"
        '
        'txtComputerName
        '
        Me.txtComputerName.Location = New System.Drawing.Point(96, 40)
        Me.txtComputerName.Name = "txtComputerName"
        Me.txtComputerName.Size = New System.Drawing.Size(192, 20)
        Me.txtComputerName.TabIndex = 2
        Me.txtComputerName.Text = ""
        '
        'cboPrintServer
        '
        Me.cboPrintServer.Location = New System.Drawing.Point(8, 65)
        Me.cboPrintServer.Name = "cboPrintServer"
        Me.cboPrintServer.Size = New System.Drawing.Size(280, 21)
        Me.cboPrintServer.TabIndex = 3
        '
        'lblPrinter
        '
        Me.lblPrinter.Location = New System.Drawing.Point(8, 46)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(280, 23)
        Me.lblPrinter.TabIndex = 7
        Me.lblPrinter.Text = "Print Server (UNC Path e.g. \\Server\Printer)"
        '
        'chkDefault
        '
        Me.chkDefault.Location = New System.Drawing.Point(8, 97)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.TabIndex = 4
        Me.chkDefault.Text = "Default?"
        '
        'pnlPrinter
        '
        Me.pnlPrinter.BackColor = System.Drawing.Color.Transparent
        Me.pnlPrinter.Controls.Add(Me.cboPrintServer)
        Me.pnlPrinter.Controls.Add(Me.txtPrinterName)
        Me.pnlPrinter.Controls.Add(Me.cboPrinterType)
        Me.pnlPrinter.Controls.Add(Me.bttnBrowse)
        Me.pnlPrinter.Controls.Add(Me.chkDefault)
        Me.pnlPrinter.Controls.Add(Me.lblPrinter)
        Me.pnlPrinter.Controls.Add(Me.lblType)
        Me.pnlPrinter.Location = New System.Drawing.Point(8, 176)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(296, 128)
        Me.pnlPrinter.TabIndex = 5
        Me.pnlPrinter.Visible = False
        '
        'txtPrinterName
        '
        Me.txtPrinterName.Location = New System.Drawing.Point(10, 64)
        Me.txtPrinterName.Name = "txtPrinterName"
        Me.txtPrinterName.Size = New System.Drawing.Size(272, 20)
        Me.txtPrinterName.TabIndex = 26
        Me.txtPrinterName.Text = ""
        Me.txtPrinterName.Visible = False
        '
        'cboPrinterType
        '
        Me.cboPrinterType.Items.AddRange(New Object() {"Network Printer", "Local Printer - Set as default"})
        Me.cboPrinterType.Location = New System.Drawing.Point(8, 19)
        Me.cboPrinterType.Name = "cboPrinterType"
        Me.cboPrinterType.Size = New System.Drawing.Size(168, 21)
        Me.cboPrinterType.TabIndex = 8
        Me.cboPrinterType.Text = "Network Printer"
        '
        'bttnBrowse
        '
        Me.bttnBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.bttnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnBrowse.Location = New System.Drawing.Point(212, 89)
        Me.bttnBrowse.Name = "bttnBrowse"
        Me.bttnBrowse.TabIndex = 27
        Me.bttnBrowse.Text = "Browse"
        '
        'lblType
        '
        Me.lblType.Location = New System.Drawing.Point(8, 5)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(100, 16)
        Me.lblType.TabIndex = 9
        Me.lblType.Text = "Type:"
        '
        'cboDrive
        '
        Me.cboDrive.Items.AddRange(New Object() {"D:", "E:", "F:", "G:", "H:", "I:", "J:", "K:", "L:", "M:", "N:", "O:", "P:", "Q:", "R:", "S:", "T:", "U:", "V:", "W:", "X:", "Y:", "Z:"})
        Me.cboDrive.Location = New System.Drawing.Point(8, 40)
        Me.cboDrive.Name = "cboDrive"
        Me.cboDrive.Size = New System.Drawing.Size(80, 21)
        Me.cboDrive.TabIndex = 3
        '
        'txtUNC
        '
        Me.txtUNC.Location = New System.Drawing.Point(96, 40)
        Me.txtUNC.Name = "txtUNC"
        Me.txtUNC.Size = New System.Drawing.Size(192, 20)
        Me.txtUNC.TabIndex = 4
        Me.txtUNC.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 23)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Drive"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(96, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "UNC Path:"
        '
        'pnlMapped
        '
        Me.pnlMapped.Controls.Add(Me.cboDrive)
        Me.pnlMapped.Controls.Add(Me.Label2)
        Me.pnlMapped.Controls.Add(Me.Label3)
        Me.pnlMapped.Controls.Add(Me.txtUNC)
        Me.pnlMapped.Location = New System.Drawing.Point(8, 175)
        Me.pnlMapped.Name = "pnlMapped"
        Me.pnlMapped.Size = New System.Drawing.Size(296, 97)
        Me.pnlMapped.TabIndex = 5
        Me.pnlMapped.Visible = False
        '
        'bttnAddPrinter
        '
        Me.bttnAddPrinter.BackColor = System.Drawing.SystemColors.Control
        Me.bttnAddPrinter.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.bttnAddPrinter.ImageIndex = 0
        Me.bttnAddPrinter.ImageList = Me.ImageList1
        Me.bttnAddPrinter.Location = New System.Drawing.Point(223, 312)
        Me.bttnAddPrinter.Name = "bttnAddPrinter"
        Me.bttnAddPrinter.Size = New System.Drawing.Size(75, 56)
        Me.bttnAddPrinter.TabIndex = 6
        Me.bttnAddPrinter.Text = "Add Printer"
        Me.bttnAddPrinter.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.bttnAddPrinter.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'cboGroup
        '
        Me.cboGroup.Location = New System.Drawing.Point(8, 40)
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.Size = New System.Drawing.Size(280, 21)
        Me.cboGroup.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(39, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Group:"
        '
        'pnlGroup
        '
        Me.pnlGroup.BackColor = System.Drawing.Color.Transparent
        Me.pnlGroup.Controls.Add(Me.PictureBox2)
        Me.pnlGroup.Controls.Add(Me.cboGroup)
        Me.pnlGroup.Controls.Add(Me.Label4)
        Me.pnlGroup.Location = New System.Drawing.Point(8, 96)
        Me.pnlGroup.Name = "pnlGroup"
        Me.pnlGroup.Size = New System.Drawing.Size(296, 64)
        Me.pnlGroup.TabIndex = 4
        Me.pnlGroup.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(8, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 24)
        Me.PictureBox2.TabIndex = 26
        Me.PictureBox2.TabStop = False
        '
        'pnlComputer
        '
        Me.pnlComputer.BackColor = System.Drawing.Color.Transparent
        Me.pnlComputer.Controls.Add(Me.txtComputerName)
        Me.pnlComputer.Controls.Add(Me.cboFlag)
        Me.pnlComputer.Controls.Add(Me.lblComputerName)
        Me.pnlComputer.Controls.Add(Me.PictureBox1)
        Me.pnlComputer.Location = New System.Drawing.Point(8, 96)
        Me.pnlComputer.Name = "pnlComputer"
        Me.pnlComputer.Size = New System.Drawing.Size(296, 64)
        Me.pnlComputer.TabIndex = 4
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 24)
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'pnlUser
        '
        Me.pnlUser.BackColor = System.Drawing.Color.Transparent
        Me.pnlUser.Controls.Add(Me.PictureBox3)
        Me.pnlUser.Controls.Add(Me.txtUser)
        Me.pnlUser.Controls.Add(Me.Label5)
        Me.pnlUser.Location = New System.Drawing.Point(8, 96)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Size = New System.Drawing.Size(296, 64)
        Me.pnlUser.TabIndex = 4
        Me.pnlUser.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(8, 14)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 24)
        Me.PictureBox3.TabIndex = 26
        Me.PictureBox3.TabStop = False
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(8, 40)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(280, 20)
        Me.txtUser.TabIndex = 1
        Me.txtUser.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(38, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "UserName:"
        '
        'bttnAddDrive
        '
        Me.bttnAddDrive.BackColor = System.Drawing.SystemColors.Control
        Me.bttnAddDrive.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.bttnAddDrive.ImageIndex = 1
        Me.bttnAddDrive.ImageList = Me.ImageList1
        Me.bttnAddDrive.Location = New System.Drawing.Point(223, 312)
        Me.bttnAddDrive.Name = "bttnAddDrive"
        Me.bttnAddDrive.Size = New System.Drawing.Size(75, 56)
        Me.bttnAddDrive.TabIndex = 6
        Me.bttnAddDrive.Text = "Add Drive"
        Me.bttnAddDrive.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.bttnAddDrive.Visible = False
        '
        'pnlCode
        '
        Me.pnlCode.BackColor = System.Drawing.Color.Transparent
        Me.pnlCode.Controls.Add(Me.cboCustom)
        Me.pnlCode.Controls.Add(Me.Label6)
        Me.pnlCode.Location = New System.Drawing.Point(8, 176)
        Me.pnlCode.Name = "pnlCode"
        Me.pnlCode.Size = New System.Drawing.Size(296, 128)
        Me.pnlCode.TabIndex = 5
        Me.pnlCode.Visible = False
        '
        'cboCustom
        '
        Me.cboCustom.Location = New System.Drawing.Point(8, 32)
        Me.cboCustom.Name = "cboCustom"
        Me.cboCustom.Size = New System.Drawing.Size(280, 21)
        Me.cboCustom.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(136, 23)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Select Custom Script:"
        '
        'picScript
        '
        Me.picScript.Image = CType(resources.GetObject("picScript.Image"), System.Drawing.Image)
        Me.picScript.Location = New System.Drawing.Point(14, 311)
        Me.picScript.Name = "picScript"
        Me.picScript.Size = New System.Drawing.Size(56, 48)
        Me.picScript.TabIndex = 22
        Me.picScript.TabStop = False
        Me.picScript.Visible = False
        '
        'picDrive
        '
        Me.picDrive.Image = CType(resources.GetObject("picDrive.Image"), System.Drawing.Image)
        Me.picDrive.Location = New System.Drawing.Point(8, 304)
        Me.picDrive.Name = "picDrive"
        Me.picDrive.Size = New System.Drawing.Size(64, 64)
        Me.picDrive.TabIndex = 23
        Me.picDrive.TabStop = False
        Me.picDrive.Visible = False
        '
        'picPrinter
        '
        Me.picPrinter.Image = CType(resources.GetObject("picPrinter.Image"), System.Drawing.Image)
        Me.picPrinter.Location = New System.Drawing.Point(8, 312)
        Me.picPrinter.Name = "picPrinter"
        Me.picPrinter.Size = New System.Drawing.Size(56, 56)
        Me.picPrinter.TabIndex = 24
        Me.picPrinter.TabStop = False
        Me.picPrinter.Visible = False
        '
        'bttnAddCustom
        '
        Me.bttnAddCustom.BackColor = System.Drawing.SystemColors.Control
        Me.bttnAddCustom.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.bttnAddCustom.ImageIndex = 2
        Me.bttnAddCustom.ImageList = Me.ImageList1
        Me.bttnAddCustom.Location = New System.Drawing.Point(224, 312)
        Me.bttnAddCustom.Name = "bttnAddCustom"
        Me.bttnAddCustom.Size = New System.Drawing.Size(75, 56)
        Me.bttnAddCustom.TabIndex = 6
        Me.bttnAddCustom.Text = "Add"
        Me.bttnAddCustom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.bttnAddCustom.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'frmAdd
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(312, 373)
        Me.Controls.Add(Me.picScript)
        Me.Controls.Add(Me.chkUser)
        Me.Controls.Add(Me.chkGroup)
        Me.Controls.Add(Me.chkComputer)
        Me.Controls.Add(Me.picPrinter)
        Me.Controls.Add(Me.picDrive)
        Me.Controls.Add(Me.pnlGroup)
        Me.Controls.Add(Me.pnlUser)
        Me.Controls.Add(Me.pnlComputer)
        Me.Controls.Add(Me.bttnAddCustom)
        Me.Controls.Add(Me.bttnAddDrive)
        Me.Controls.Add(Me.pnlCode)
        Me.Controls.Add(Me.bttnAddPrinter)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlMapped)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmAdd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlMapped.ResumeLayout(False)
        Me.pnlGroup.ResumeLayout(False)
        Me.pnlComputer.ResumeLayout(False)
        Me.pnlUser.ResumeLayout(False)
        Me.pnlCode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
