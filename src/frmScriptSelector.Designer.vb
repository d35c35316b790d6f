<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmScriptSelector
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
    Friend WithEvents bttnOK As System.Windows.Forms.Button
    Friend WithEvents bttnCancel As System.Windows.Forms.Button
    Friend WithEvents optPrinterScript As System.Windows.Forms.RadioButton
    Friend WithEvents optDriveScript As System.Windows.Forms.RadioButton
    Friend WithEvents optCustomScript As System.Windows.Forms.RadioButton
    Friend WithEvents optCombinedScript As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmScriptSelector))
        Me.optPrinterScript = New System.Windows.Forms.RadioButton
        Me.optDriveScript = New System.Windows.Forms.RadioButton
        Me.optCustomScript = New System.Windows.Forms.RadioButton
        Me.optCombinedScript = New System.Windows.Forms.RadioButton
        Me.bttnOK = New System.Windows.Forms.Button
        Me.bttnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'optPrinterScript
        '
        Me.optPrinterScript.Checked = True
        Me.optPrinterScript.Location = New System.Drawing.Point(24, 24)
        Me.optPrinterScript.Name = "optPrinterScript"
        Me.optPrinterScript.Size = New System.Drawing.Size(168, 24)
        Me.optPrinterScript.TabIndex = 0
        Me.optPrinterScript.TabStop = True
        Me.optPrinterScript.Text = "Printer Script"
        '
        'optDriveScript
        '
        Me.optDriveScript.Location = New System.Drawing.Point(24, 56)
        Me.optDriveScript.Name = "optDriveScript"
        Me.optDriveScript.Size = New System.Drawing.Size(168, 24)
        Me.optDriveScript.TabIndex = 1
        Me.optDriveScript.Text = "Drive Script"
        '
        'optCustomScript
        '
        Me.optCustomScript.Location = New System.Drawing.Point(24, 88)
        Me.optCustomScript.Name = "optCustomScript"
        Me.optCustomScript.Size = New System.Drawing.Size(168, 24)
        Me.optCustomScript.TabIndex = 2
        Me.optCustomScript.Text = "Custom"
        '
        'optCombinedScript
        '
        Me.optCombinedScript.Location = New System.Drawing.Point(24, 120)
        Me.optCombinedScript.Name = "optCombinedScript"
        Me.optCombinedScript.Size = New System.Drawing.Size(168, 24)
        Me.optCombinedScript.TabIndex = 3
        Me.optCombinedScript.Text = "Combined Script"
        '
        'bttnOK
        '
        Me.bttnOK.BackColor = System.Drawing.SystemColors.Control
        Me.bttnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnOK.Location = New System.Drawing.Point(136, 168)
        Me.bttnOK.Name = "bttnOK"
        Me.bttnOK.TabIndex = 4
        Me.bttnOK.Text = "OK"
        '
        'bttnCancel
        '
        Me.bttnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.bttnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnCancel.Location = New System.Drawing.Point(8, 168)
        Me.bttnCancel.Name = "bttnCancel"
        Me.bttnCancel.TabIndex = 5
        Me.bttnCancel.Text = "Cancel"
        '
        'frmScriptSelector
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(216, 215)
        Me.Controls.Add(Me.bttnCancel)
        Me.Controls.Add(Me.bttnOK)
        Me.Controls.Add(Me.optCombinedScript)
        Me.Controls.Add(Me.optCustomScript)
        Me.Controls.Add(Me.optDriveScript)
        Me.Controls.Add(Me.optPrinterScript)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScriptSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Script Selector"
        Me.ResumeLayout(False)

    End Sub
End Class
