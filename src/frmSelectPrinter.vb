' Lets the user choose a shared printer on a server and returns it as a UNC path in PrintServer.
' Server names come from the database's printers table into the combo box. Choosing from the list,
' or pausing in typing for more than a second (checked by Timer1), starts ListPrintShares on a new
' thread. That routine moves itself to the form's thread, reads Win32_Printer share names over WMI
' and fills the tree in sorted order. currentComputerName holds the server last listed and is
' compared by the timer. PrintServer stays unset unless Add completes.
Imports TD = System.Threading.Thread
Imports System.Management
Imports System.Runtime.InteropServices

Partial Public Class frmSelectPrinter
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private tAddPrinterShares As TD
    Public PrintServer As String
    Dim currentComputerName As String
    Dim NameChangedTime As DateTime

    Private Sub SelectPrinter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillPrintServers()
    End Sub

    Private Sub FillPrintServers()
        Dim Cnn As New System.Data.OleDb.OleDbConnection(AppSettings.ConnectionString)
        Dim dtr As System.Data.OleDb.OleDbDataReader
        Dim Cmd As System.Data.OleDb.OleDbCommand
        Cnn.Open()
        ' Takes the server part of each stored UNC path. For '\\srv1\laser', the search from
        ' position 4 finds the backslash at 7, so SUBSTRING(…,3,4) yields 'srv1'.
        Dim strSQL As String = "select distinct SUBSTRING(PrintServer,3,CHARINDEX('\',PrintServer,4)-3) as ServerName from printers order by ServerName"
        Cmd = New System.Data.OleDb.OleDbCommand(strSQL, Cnn)
        dtr = Cmd.ExecuteReader()
        Do While dtr.Read()
            cboPrintServers.Items.Add(dtr(0))
        Loop
        dtr.Close()
        Cnn.Close()
    End Sub

    Private Sub cboPrintServers_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrintServers.TextChanged
        ' The timestamp lets Timer1 wait until typing has paused before querying.
        Me.NameChangedTime = Now()
    End Sub

    Public Sub ListPrintShares()
        ' The listing changes the form's controls, so a worker thread hands it to the form's own
        ' thread.
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf ListPrintShares))
            Exit Sub
        End If
        Dim a As New ArrayList
        ' Read again here so the recorded name matches the server actually being listed.
        currentComputerName = cboPrintServers.Text
        Dim v As ManagementObject
        Dim q As ManagementObjectSearcher
        Dim Val As String
        'Lists the shared printers
        sb1.Text = "Adding Printers..."
        ' The tree is cleared before the blank-name check, so a blank box leaves it empty.
        tcPrinters.Nodes.Clear()
        If currentComputerName = "" Then
            sb1.Text = "Idle."
            Exit Sub
        End If
        q = New ManagementObjectSearcher("Select * from Win32_Printer")
        Try
            ' Connection errors surface while Get is enumerated and are caught below. They leave
            ' the tree empty and put the message in the status bar.
            q.Scope = New ManagementScope("\\" & currentComputerName & "\root\cimv2")
            For Each v In q.Get()
                Val = v.Properties("ShareName").Value
                ' A Nothing share name equals "" in Visual Basic, so unshared printers are skipped
                ' either way.
                If Val <> "" Then
                    a.Add(Val)
                End If
            Next
        Catch ex As ManagementException
            sb1.Text = ex.Message
            Exit Sub
        Catch ex As UnauthorizedAccessException
            sb1.Text = ex.Message
            Exit Sub
        Catch ex As COMException
            ' An unreachable host gets a short status message. Any other COM error is shown in
            ' full in a message box.
            If ex.Message = "The RPC server is unavailable." Then
                sb1.Text = "Computer could not be contacted."
            Else
                Console.WriteLine(ex.Message)
                MessageBox.Show(ex.ToString())
            End If
            Exit Sub
        End Try
        a.Sort()
        For Each Val In a
            Dim NewNode As New Crownwood.DotNetMagic.Controls.Node(Val)
            NewNode.ImageIndex = 0
            tcPrinters.Nodes.Add(NewNode)
        Next
        sb1.Text = "Idle."
    End Sub

    Private Sub bttnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnAdd.Click
        Dim tmpComp As String = cboPrintServers.Text
        If tmpComp = "" Then
            MessageBox.Show("Please enter a computername!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If tcPrinters.SelectedNode Is Nothing Then
            MessageBox.Show("Please select a printer!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim tmpPrinter As String = tcPrinters.SelectedNode().Text
        ' Server "srv1" with the node "laser" gives "\\srv1\laser".
        PrintServer = "\\" & tmpComp & "\" & tmpPrinter
        Me.Close()
    End Sub

    Private Sub bttnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnCancel.Click
        Me.Close()
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' If the name was last changed at 10:00:00.0, ticks before 10:00:01.0 do nothing, and the
        ' first tick after that starts a listing.
        If currentComputerName <> cboPrintServers.Text Then
            Dim diff As TimeSpan
            diff = Now().Subtract(Me.NameChangedTime)
            If diff.TotalMilliseconds > 1000 Then
                ' Recorded before the thread starts, so the next tick does not start another.
                currentComputerName = cboPrintServers.Text
                Dim t As New TD(AddressOf Me.ListPrintShares)
                t.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A list pick starts listing at once. Because it sets currentComputerName first, the timer
    ''' sees no change and does not start a second listing.
    ''' </summary>
    Private Sub cboPrintServers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrintServers.SelectedIndexChanged
        currentComputerName = cboPrintServers.Text
        Dim t As New TD(AddressOf Me.ListPrintShares)
        t.Start()
    End Sub
End Class
