<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBackupDatabase
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cboDatabase As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBackupPath As System.Windows.Forms.TextBox
    Friend WithEvents bttnSFD As System.Windows.Forms.Button
    Friend WithEvents bttnCancel As System.Windows.Forms.Button
    Friend WithEvents bttnBackup As System.Windows.Forms.Button
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmBackupDatabase))
        Me.cboDatabase = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtBackupPath = New System.Windows.Forms.TextBox
        Me.bttnSFD = New System.Windows.Forms.Button
        Me.lblLocation = New System.Windows.Forms.Label
        Me.bttnCancel = New System.Windows.Forms.Button
        Me.bttnBackup = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cboDatabase
        '
        Me.cboDatabase.Location = New System.Drawing.Point(20, 48)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.Size = New System.Drawing.Size(248, 21)
        Me.cboDatabase.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(248, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select Database:"
        '
        'txtBackupPath
        '
        Me.txtBackupPath.Location = New System.Drawing.Point(20, 96)
        Me.txtBackupPath.Name = "txtBackupPath"
        Me.txtBackupPath.Size = New System.Drawing.Size(228, 20)
        Me.txtBackupPath.TabIndex = 2
        Me.txtBackupPath.Text = ""
        '
        'bttnSFD
        '
        Me.bttnSFD.Image = CType(resources.GetObject("bttnSFD.Image"), System.Drawing.Image)
        Me.bttnSFD.Location = New System.Drawing.Point(248, 96)
        Me.bttnSFD.Name = "bttnSFD"
        Me.bttnSFD.Size = New System.Drawing.Size(20, 20)
        Me.bttnSFD.TabIndex = 3
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(16, 80)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(200, 23)
        Me.lblLocation.TabIndex = 4
        Me.lblLocation.Text = "Select Backup Location:"
        '
        'bttnCancel
        '
        Me.bttnCancel.Location = New System.Drawing.Point(20, 160)
        Me.bttnCancel.Name = "bttnCancel"
        Me.bttnCancel.TabIndex = 5
        Me.bttnCancel.Text = "Cancel"
        '
        'bttnBackup
        '
        Me.bttnBackup.Location = New System.Drawing.Point(193, 160)
        Me.bttnBackup.Name = "bttnBackup"
        Me.bttnBackup.TabIndex = 6
        Me.bttnBackup.Text = "Backup"
        '
        'frmBackupDatabase
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 213)
        Me.Controls.Add(Me.bttnBackup)
        Me.Controls.Add(Me.bttnCancel)
        Me.Controls.Add(Me.bttnSFD)
        Me.Controls.Add(Me.txtBackupPath)
        Me.Controls.Add(Me.cboDatabase)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblLocation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBackupDatabase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Backup Database"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
