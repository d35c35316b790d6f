' A wizard form that takes an OLE DB connection string, opens a connection, lets the user pick or
' create a database on that server and runs a schema script against it. The Next and Back handlers
' show one of the panels pnlStart, pnlStep1, pnlStep2 and pnlStep3 at a time. The caller sets
' SchemaSQL, ProductName and EditSchema before the form loads and can read Finished after it
' closes. The shared connection cn is opened in step one, switched to the chosen database in step
' two, used by the finish step and closed when the form closes.
Imports MSDASC
Imports System.Data.OleDb

Public Class DatabaseInstaller

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Declares "

    ''' <summary>
    ''' Assigned in step one before it is opened, so it can be set but closed if opening fails; the
    ''' later steps are reached only after a successful open.
    ''' </summary>
    Public cn As OleDbConnection
    ''' <summary>
    ''' Set only by the finish button; the Closing handler skips its cancel prompt once this is
    ''' True.
    ''' </summary>
    Public Finished As Boolean = False
    Public SchemaSQL As String
    Public Shadows ProductName As String
    ''' <summary>
    ''' Decides whether edits in txtSchema are written back into SchemaSQL or reverted.
    ''' </summary>
    Public EditSchema As Boolean = False
#End Region

	''' <summary>
	''' Any failure to start the browser is swallowed, so clicking the link never raises an error.
	''' </summary>
	Private Sub lnkWeb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWeb.LinkClicked
		Try
			Process.Start("C:\Program Files\Internet Explorer\IEXPLORE.EXE", "http://www.syrivan.co.uk")
		Catch ex As Exception
			' Do Nothing
		End Try
	End Sub

    Private Sub bttnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnDefault.Click
        ' Fills in the SQL Server provider on the local machine with Windows authentication.
        txtConnectionString.Text = "Provider=SQLOLEDB;Data Source=(local);Integrated Security=SSPI"
    End Sub

    Private Sub bttnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnModify.Click

        Dim dlgDBConnection As DataLinks = New DataLinks
        Dim adoCon As ADODB.Connection = New ADODB.Connection
        Try
            adoCon.ConnectionString = txtConnectionString.Text
            ' Opens the Data Link dialog seeded with the current string, and the connection's
            ' string is copied back to the text box afterwards.
            dlgDBConnection.PromptEdit(adoCon)
            txtConnectionString.Text = adoCon.ConnectionString
        Catch Ex As Exception
            MessageBox.Show("Error modifying the connection string:" & Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub bttnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnNext1.Click
        Try
            ' Each press replaces cn with a new connection, which must be open before GetDBNames
            ' and the later steps use it; the one it replaces is closed.
            If Not cn Is Nothing Then cn.Close()
            cn = New OleDbConnection(txtConnectionString.Text)

            cn.Open()

            GetDBNames()

            pnlStep1.Visible = False
            pnlStep2.Visible = True
        Catch Ex As Exception
            MessageBox.Show(Ex.ToString)
        End Try
    End Sub

    Private Sub GetDBNames()
        Dim dr As OleDbDataReader
        ' sp_helpdb returns one row per database, and its Name column fills the list; clearing
        ' first keeps repeated calls from adding duplicates.
        Dim sqlCom As OleDbCommand = New OleDbCommand("exec sp_helpdb", cn)

        cboDatabase.Items.Clear()

        Try
            dr = sqlCom.ExecuteReader
            While dr.Read
                cboDatabase.Items.Add(dr.Item("Name"))
            End While
        Catch Ex As Exception
            MessageBox.Show(Ex.ToString)
        Finally
            ' dr is still Nothing when ExecuteReader throws, hence the check before closing it.
            If Not dr Is Nothing Then
                dr.Close()
                dr = Nothing
            End If
        End Try
    End Sub

    Private Sub bttnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnNew.Click
        Dim NewDB As String = InputBox("Enter the database name:", "Create Database")
        Dim sqlCom As OleDbCommand

        If NewDB <> "" Then
            Try
                ' The name is quoted in brackets with each ] doubled, so for example a]b becomes
                ' [a]]b].
                sqlCom = New OleDbCommand("CREATE DATABASE [" & NewDB.Replace("]", "]]") & "]", cn)
                sqlCom.ExecuteNonQuery()

                cboDatabase.Text = NewDB
            Catch Ex As Exception
                MessageBox.Show("Error creating the database:" & Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' Runs even when the input was empty or the create failed, so the list always reflects the
        ' server.
        GetDBNames()
    End Sub

    Private Sub bttnBack1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnBack1.Click
        pnlStart.Visible = True
        pnlStep1.Visible = False
    End Sub

    Private Sub bttnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnNext.Click
        pnlStep1.Visible = True
        pnlStart.Visible = False
    End Sub

    Private Sub bttnBack2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnBack2.Click
        pnlStep1.Visible = True
        pnlStep2.Visible = False
    End Sub

    Private Sub bttnNext2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnNext2.Click

        If cboDatabase.Text <> "" Then
            Try
                ' Later commands on cn, including the schema script, then run in this database; if
                ' it fails the wizard stays on step two.
                cn.ChangeDatabase(cboDatabase.Text)

                pnlStep3.Visible = True
                pnlStep2.Visible = False
            Catch Ex As Exception
                MessageBox.Show("Error changing database to the database specified:" & Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            MessageBox.Show("Please specify a database!", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    Private Sub bttnBack3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnBack3.Click
        pnlStep2.Visible = True
        pnlStep3.Visible = False
    End Sub

    Private Sub bttnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnFinish.Click
        Dim sqlCom As OleDbCommand = New OleDbCommand(SchemaSQL, cn)

        Try
            ' A failing script only shows a message; Finished is still set, so the form closes
            ' without the cancel prompt.
            sqlCom.ExecuteNonQuery()
        Catch Ex As Exception
            MessageBox.Show("Error creating the database schema:" & Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Finished = True

        Me.Close()
    End Sub

    Private Sub DatabaseInstaller_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Not Finished Then
            If MessageBox.Show("Are you sure you want to cancel the database install?", "Confirm Cancel", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                ' Cancelling the close also keeps the connection open, because the close below
                ' checks e.Cancel.
                e.Cancel = True
            End If
        End If
        If Not e.Cancel AndAlso Not cn Is Nothing Then cn.Close()
    End Sub

    Private Sub DatabaseInstaller_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Puts the caller's product name in place of the <ProductName> placeholder in the label
        ' text.
        lblInfo.Text = lblInfo.Text.Replace("<ProductName>", ProductName)
        txtSchema.Text = SchemaSQL
    End Sub

    Private Sub txtSchema_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSchema.TextChanged
        If EditSchema Then
            SchemaSQL = txtSchema.Text
        Else
            ' Setting Text again raises this handler once more, but the text then equals
            ' SchemaSQL, so the warning is not repeated.
            If txtSchema.Text <> SchemaSQL Then
                txtSchema.Text = SchemaSQL
                MessageBox.Show("You are not allowed to edit this script!", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub
End Class
