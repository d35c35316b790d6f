''' <summary>
''' Help > About: the product's name and version, and an OK button.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Private lblProduct As New Label
    Private bttnOK As New Button

    Public Sub New()
        MyBase.New()
        Me.Text = "About " & Application.ProductName
        Me.ClientSize = New Size(300, 100)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        ' The label is 40 pixels high so that both lines fit in it: the product name, and the
        ' version below it.
        lblProduct.SetBounds(12, 12, 276, 40)
        lblProduct.Text = Application.ProductName & ControlChars.NewLine & "Version " & Application.ProductVersion
        bttnOK.SetBounds(213, 64, 75, 24)
        bttnOK.Text = "OK"
        ' Because a DialogResult is set, clicking OK closes the form and returns OK when the form
        ' is shown with ShowDialog, and AcceptButton makes Enter do the same.
        bttnOK.DialogResult = DialogResult.OK
        Me.AcceptButton = bttnOK
        Me.Controls.AddRange(New Control() {lblProduct, bttnOK})
    End Sub
End Class
