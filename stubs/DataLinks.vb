' Stand-in for the Windows Data Link dialog (MSDASC.DataLinks, COM) and the ADO connection it edits
' (ADODB.Connection, COM); neither is here. PromptEdit lets the user edit the connection string in
' a plain dialog.

Namespace Global.ADODB
    Public Class Connection
        Public ConnectionString As String
    End Class

    Public Class ConnectionClass
        Inherits Connection
    End Class
End Namespace

Namespace Global.MSDASC
    Public Class DataLinks
        ''' <summary>
        ''' Shows the connection's ConnectionString for editing; OK stores the edited string and
        ''' returns True, Cancel leaves it and returns False.
        ''' </summary>
        Public Function PromptEdit(ByRef pADOConnection As Object) As Boolean
            Dim cn As ADODB.Connection = CType(pADOConnection, ADODB.Connection)
            Dim f As New Form
            Dim txt As New TextBox
            Dim bttnOK As New Button
            Dim bttnCancel As New Button
            f.Text = "Data Link Properties"
            f.ClientSize = New Size(480, 80)
            f.FormBorderStyle = FormBorderStyle.FixedDialog
            f.StartPosition = FormStartPosition.CenterScreen
            txt.SetBounds(8, 12, 464, 20)
            txt.Text = cn.ConnectionString
            bttnOK.SetBounds(316, 44, 75, 24)
            bttnOK.Text = "OK"
            bttnOK.DialogResult = DialogResult.OK
            bttnCancel.SetBounds(397, 44, 75, 24)
            bttnCancel.Text = "Cancel"
            bttnCancel.DialogResult = DialogResult.Cancel
            f.Controls.AddRange(New Control() {txt, bttnOK, bttnCancel})
            f.AcceptButton = bttnOK
            f.CancelButton = bttnCancel
            If f.ShowDialog() <> DialogResult.OK Then Return False
            cn.ConnectionString = txt.Text
            Return True
        End Function
    End Class

    Public Class DataLinksClass
        Inherits DataLinks
    End Class
End Namespace
