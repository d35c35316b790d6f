' Shows a dialog where the user picks one of four script kinds with option buttons. On load, the
' button matching the incoming ScriptType is checked, and OK writes the chosen kind back to
' ScriptType. Canceled starts True and only OK clears it, so closing any other way reports a
' cancel. A gradient band near the bottom is redrawn on every Paint and Invalidated event.
Imports System.Drawing.Drawing2D

Partial Public Class frmScriptSelector
    Inherits System.Windows.Forms.Form
    Public ScriptType As enumScriptType
    ''' <summary>
    ''' Read by the caller after the form closes; it stays True for Cancel and for closing from the
    ''' title bar.
    ''' </summary>
    Public Canceled As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub bttnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnOK.Click
        ' If no option is checked, ScriptType keeps the value it had before the dialog opened.
        If optCombinedScript.Checked Then ScriptType = enumScriptType.CombinedScript
        If optCustomScript.Checked Then ScriptType = enumScriptType.CustomScript
        If optPrinterScript.Checked Then ScriptType = enumScriptType.PrinterScript
        If optDriveScript.Checked Then ScriptType = enumScriptType.DriveScript
        Canceled = False
        Me.Close()
    End Sub

    Private Sub bttnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A ScriptType that matches none of the four cases leaves every option unchecked.
    ''' </summary>
    Private Sub frmScriptSelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case ScriptType
            Case enumScriptType.CombinedScript
                optCombinedScript.Checked = True
            Case enumScriptType.CustomScript
                optCustomScript.Checked = True
            Case enumScriptType.DriveScript
                optDriveScript.Checked = True
            Case enumScriptType.PrinterScript
                optPrinterScript.Checked = True
        End Select
    End Sub

    Public Sub DisplayGradient()
        ' Draws through a Graphics made from the form rather than the Paint event's, so the same
        ' routine also serves the Invalidated handler.
        Dim g As Graphics = Me.CreateGraphics()
        Dim bounds As Rectangle
        Dim brush As LinearGradientBrush

        'create a linear gradient brush
        bounds = New Rectangle(0, Me.Height - 80, Me.Width, 62)
        ' The 62-pixel band starts 80 pixels above the bottom edge, so a 300-pixel-high form is
        ' filled from y=220 to y=282. The 270-degree angle points upward, fading from DarkGray at
        ' the bottom to White at the top.
        brush = New LinearGradientBrush(bounds, Color.DarkGray, Color.White, 270.0F)
        g.FillRectangle(brush, bounds)
        brush.Dispose()
        g.Dispose()
    End Sub

    Private Sub frmScriptSelector_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        DisplayGradient()
    End Sub

    Private Sub frmScriptSelector_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles MyBase.Invalidated
        DisplayGradient()
    End Sub
End Class
