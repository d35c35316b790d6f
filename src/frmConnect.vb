''' <summary>
''' Shows a connection error from ErrorText and reports the user's next step through ReturnValue
''' after the form closes; Cancel ends the whole application instead.
''' </summary>
Public Class frmConnect

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public ReturnValue As UserInput
    Public ErrorText As String

    Private Sub bttnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnCancel.Click
        End
    End Sub

    Private Sub bttnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnOK.Click
        ' The checks run in order, so the last checked option wins; if none is checked,
        ' ReturnValue keeps its earlier value.
        If optEdit.Checked Then
            ReturnValue = UserInput.Edit
        End If
        If optRetry.Checked Then
            ReturnValue = UserInput.Retry
        End If
        If optInstall.Checked Then
            ReturnValue = UserInput.Install
        End If
        Me.Close()
    End Sub

    Private Sub frmConnect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblError.Text = ErrorText
    End Sub
End Class
