<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnect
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bttnOK As System.Windows.Forms.Button
    Friend WithEvents bttnCancel As System.Windows.Forms.Button
    Friend WithEvents optEdit As System.Windows.Forms.RadioButton
    Friend WithEvents optInstall As System.Windows.Forms.RadioButton
    Friend WithEvents optRetry As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblError As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmConnect))
        Me.Label1 = New System.Windows.Forms.Label
        Me.optEdit = New System.Windows.Forms.RadioButton
        Me.optInstall = New System.Windows.Forms.RadioButton
        Me.bttnOK = New System.Windows.Forms.Button
        Me.bttnCancel = New System.Windows.Forms.Button
        Me.optRetry = New System.Windows.Forms.RadioButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblError = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(40, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(256, 56)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Unable to connect to the database using the current connection details."
        '
        'optEdit
        '
        Me.optEdit.Location = New System.Drawing.Point(8, 152)
        Me.optEdit.Name = "optEdit"
        Me.optEdit.Size = New System.Drawing.Size(264, 24)
        Me.optEdit.TabIndex = 1
        Me.optEdit.Text = "Edit the connection:"
        '
        'optInstall
        '
        Me.optInstall.Location = New System.Drawing.Point(8, 184)
        Me.optInstall.Name = "optInstall"
        Me.optInstall.Size = New System.Drawing.Size(264, 24)
        Me.optInstall.TabIndex = 2
        Me.optInstall.Text = "Install Database"
        '
        'bttnOK
        '
        Me.bttnOK.Location = New System.Drawing.Point(216, 232)
        Me.bttnOK.Name = "bttnOK"
        Me.bttnOK.TabIndex = 3
        Me.bttnOK.Text = "OK"
        '
        'bttnCancel
        '
        Me.bttnCancel.Location = New System.Drawing.Point(8, 232)
        Me.bttnCancel.Name = "bttnCancel"
        Me.bttnCancel.TabIndex = 4
        Me.bttnCancel.Text = "Cancel"
        '
        'optRetry
        '
        Me.optRetry.Checked = True
        Me.optRetry.Location = New System.Drawing.Point(8, 120)
        Me.optRetry.Name = "optRetry"
        Me.optRetry.TabIndex = 5
        Me.optRetry.TabStop = True
        Me.optRetry.Text = "Retry"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 24)
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'lblError
        '
        Me.lblError.Location = New System.Drawing.Point(8, 64)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(288, 48)
        Me.lblError.TabIndex = 8
        '
        'frmConnect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(304, 261)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.optRetry)
        Me.Controls.Add(Me.bttnCancel)
        Me.Controls.Add(Me.bttnOK)
        Me.Controls.Add(Me.optInstall)
        Me.Controls.Add(Me.optEdit)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmConnect"
        Me.Text = "Database Connection Error"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
