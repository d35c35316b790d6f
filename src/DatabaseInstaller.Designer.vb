Partial Class DatabaseInstaller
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lnkWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents bttnNext As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtConnectionString As System.Windows.Forms.TextBox
    Friend WithEvents bttnModify As System.Windows.Forms.Button
    Friend WithEvents bttnDefault As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents bttnNext1 As System.Windows.Forms.Button
    Friend WithEvents bttnNext2 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboDatabase As System.Windows.Forms.ComboBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents bttnNew As System.Windows.Forms.Button
    Friend WithEvents txtSchema As System.Windows.Forms.TextBox
    Friend WithEvents pnlStep2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents bttnBack2 As System.Windows.Forms.Button
    Friend WithEvents bttnBack1 As System.Windows.Forms.Button
    Friend WithEvents pnlStart As System.Windows.Forms.Panel
    Friend WithEvents bttnBack3 As System.Windows.Forms.Button
    Friend WithEvents bttnFinish As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlStep1 As System.Windows.Forms.Panel
    Friend WithEvents pnlStep3 As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlStart = New System.Windows.Forms.Panel
        Me.bttnNext = New System.Windows.Forms.Button
        Me.lnkWeb = New System.Windows.Forms.LinkLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.pnlStep1 = New System.Windows.Forms.Panel
        Me.bttnBack1 = New System.Windows.Forms.Button
        Me.bttnDefault = New System.Windows.Forms.Button
        Me.bttnModify = New System.Windows.Forms.Button
        Me.txtConnectionString = New System.Windows.Forms.TextBox
        Me.bttnNext1 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlStep2 = New System.Windows.Forms.Panel
        Me.bttnBack2 = New System.Windows.Forms.Button
        Me.bttnNew = New System.Windows.Forms.Button
        Me.cboDatabase = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.bttnNext2 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnlStep3 = New System.Windows.Forms.Panel
        Me.txtSchema = New System.Windows.Forms.TextBox
        Me.bttnBack3 = New System.Windows.Forms.Button
        Me.bttnFinish = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlStart.SuspendLayout()
        Me.pnlStep1.SuspendLayout()
        Me.pnlStep2.SuspendLayout()
        Me.pnlStep3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Database Installer Wizard"
        '
        'pnlStart
        '
        Me.pnlStart.Controls.Add(Me.bttnNext)
        Me.pnlStart.Controls.Add(Me.lnkWeb)
        Me.pnlStart.Controls.Add(Me.Label2)
        Me.pnlStart.Controls.Add(Me.Label1)
        Me.pnlStart.Controls.Add(Me.lblInfo)
        Me.pnlStart.Location = New System.Drawing.Point(8, 8)
        Me.pnlStart.Name = "pnlStart"
        Me.pnlStart.Size = New System.Drawing.Size(384, 264)
        Me.pnlStart.TabIndex = 1
        '
        'bttnNext
        '
        Me.bttnNext.Location = New System.Drawing.Point(296, 216)
        Me.bttnNext.Name = "bttnNext"
        Me.bttnNext.TabIndex = 3
        Me.bttnNext.Text = "Next"
        '
        'lnkWeb
        '
        Me.lnkWeb.Location = New System.Drawing.Point(16, 72)
        Me.lnkWeb.Name = "lnkWeb"
        Me.lnkWeb.Size = New System.Drawing.Size(160, 23)
        Me.lnkWeb.TabIndex = 2
        Me.lnkWeb.TabStop = True
        Me.lnkWeb.Text = "http://www.syrivan.co.uk"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Created By David Lanrilor"
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(16, 104)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(352, 64)
        Me.lblInfo.TabIndex = 2
        Me.lblInfo.Text = "This wizard will guide you through the steps required to install the database com" & _
        "ponent of the <ProductName> application."
        '
        'pnlStep1
        '
        Me.pnlStep1.Controls.Add(Me.bttnBack1)
        Me.pnlStep1.Controls.Add(Me.bttnDefault)
        Me.pnlStep1.Controls.Add(Me.bttnModify)
        Me.pnlStep1.Controls.Add(Me.txtConnectionString)
        Me.pnlStep1.Controls.Add(Me.bttnNext1)
        Me.pnlStep1.Controls.Add(Me.Label5)
        Me.pnlStep1.Controls.Add(Me.Label6)
        Me.pnlStep1.Location = New System.Drawing.Point(8, 8)
        Me.pnlStep1.Name = "pnlStep1"
        Me.pnlStep1.Size = New System.Drawing.Size(384, 264)
        Me.pnlStep1.TabIndex = 2
        Me.pnlStep1.Visible = False
        '
        'bttnBack1
        '
        Me.bttnBack1.Location = New System.Drawing.Point(16, 216)
        Me.bttnBack1.Name = "bttnBack1"
        Me.bttnBack1.TabIndex = 9
        Me.bttnBack1.Text = "Back"
        '
        'bttnDefault
        '
        Me.bttnDefault.Location = New System.Drawing.Point(16, 152)
        Me.bttnDefault.Name = "bttnDefault"
        Me.bttnDefault.TabIndex = 6
        Me.bttnDefault.Text = "Default"
        Me.ToolTip1.SetToolTip(Me.bttnDefault, "Connect to a local SQL server using this users security context. ")
        '
        'bttnModify
        '
        Me.bttnModify.Location = New System.Drawing.Point(296, 152)
        Me.bttnModify.Name = "bttnModify"
        Me.bttnModify.TabIndex = 5
        Me.bttnModify.Text = "Modify"
        '
        'txtConnectionString
        '
        Me.txtConnectionString.Location = New System.Drawing.Point(16, 128)
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.Size = New System.Drawing.Size(352, 20)
        Me.txtConnectionString.TabIndex = 4
        Me.txtConnectionString.Text = "Provider=SQLOLEDB;Data Source=(local);Integrated Security=SSPI"
        '
        'bttnNext1
        '
        Me.bttnNext1.Location = New System.Drawing.Point(296, 216)
        Me.bttnNext1.Name = "bttnNext1"
        Me.bttnNext1.TabIndex = 3
        Me.bttnNext1.Text = "Next"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(360, 32)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Step 1 - Specify Connection String"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(376, 64)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Please enter a connection string to your SQL Server Database.  If you don't have " & _
        "a suitable SQL server in your enterprise, install the MSDE from Microsoft's webs" & _
        "ite."
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 0
        Me.ToolTip1.ShowAlways = True
        '
        'pnlStep2
        '
        Me.pnlStep2.Controls.Add(Me.Label3)
        Me.pnlStep2.Controls.Add(Me.bttnBack2)
        Me.pnlStep2.Controls.Add(Me.bttnNew)
        Me.pnlStep2.Controls.Add(Me.cboDatabase)
        Me.pnlStep2.Controls.Add(Me.Label7)
        Me.pnlStep2.Controls.Add(Me.bttnNext2)
        Me.pnlStep2.Controls.Add(Me.Label4)
        Me.pnlStep2.Location = New System.Drawing.Point(8, 8)
        Me.pnlStep2.Name = "pnlStep2"
        Me.pnlStep2.Size = New System.Drawing.Size(384, 264)
        Me.pnlStep2.TabIndex = 3
        Me.pnlStep2.Visible = False
        '
        'bttnBack2
        '
        Me.bttnBack2.Location = New System.Drawing.Point(16, 216)
        Me.bttnBack2.Name = "bttnBack2"
        Me.bttnBack2.TabIndex = 8
        Me.bttnBack2.Text = "Back"
        '
        'bttnNew
        '
        Me.bttnNew.Location = New System.Drawing.Point(296, 88)
        Me.bttnNew.Name = "bttnNew"
        Me.bttnNew.TabIndex = 7
        Me.bttnNew.Text = "New"
        '
        'cboDatabase
        '
        Me.cboDatabase.Location = New System.Drawing.Point(16, 88)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.Size = New System.Drawing.Size(272, 21)
        Me.cboDatabase.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(168, 16)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Select a database:"
        '
        'bttnNext2
        '
        Me.bttnNext2.Location = New System.Drawing.Point(296, 216)
        Me.bttnNext2.Name = "bttnNext2"
        Me.bttnNext2.TabIndex = 3
        Me.bttnNext2.Text = "Next"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(360, 32)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Step 2 - Specify Database"
        '
        'pnlStep3
        '
        Me.pnlStep3.Controls.Add(Me.txtSchema)
        Me.pnlStep3.Controls.Add(Me.bttnBack3)
        Me.pnlStep3.Controls.Add(Me.bttnFinish)
        Me.pnlStep3.Controls.Add(Me.Label9)
        Me.pnlStep3.Location = New System.Drawing.Point(8, 8)
        Me.pnlStep3.Name = "pnlStep3"
        Me.pnlStep3.Size = New System.Drawing.Size(384, 264)
        Me.pnlStep3.TabIndex = 4
        Me.pnlStep3.Visible = False
        '
        'txtSchema
        '
        Me.txtSchema.Location = New System.Drawing.Point(16, 48)
        Me.txtSchema.Multiline = True
        Me.txtSchema.Name = "txtSchema"
        Me.txtSchema.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSchema.Size = New System.Drawing.Size(352, 144)
        Me.txtSchema.TabIndex = 9
        Me.txtSchema.Text = ""
        '
        'bttnBack3
        '
        Me.bttnBack3.Location = New System.Drawing.Point(16, 216)
        Me.bttnBack3.Name = "bttnBack3"
        Me.bttnBack3.TabIndex = 8
        Me.bttnBack3.Text = "Back"
        '
        'bttnFinish
        '
        Me.bttnFinish.Location = New System.Drawing.Point(296, 216)
        Me.bttnFinish.Name = "bttnFinish"
        Me.bttnFinish.TabIndex = 3
        Me.bttnFinish.Text = "Finish"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(360, 32)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Step 3 - Create Schema"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 160)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(344, 48)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "WARNING: CREATE A NEW DATABASE TO AVOID SCHEMA CONFLICTS!"
        '
        'DatabaseInstaller
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(400, 285)
        Me.Controls.Add(Me.pnlStep2)
        Me.Controls.Add(Me.pnlStep1)
        Me.Controls.Add(Me.pnlStart)
        Me.Controls.Add(Me.pnlStep3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DatabaseInstaller"
        Me.Text = "Database Installer"
        Me.pnlStart.ResumeLayout(False)
        Me.pnlStep1.ResumeLayout(False)
        Me.pnlStep2.ResumeLayout(False)
        Me.pnlStep3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
