' A dialog that backs up or restores a SQL Server database over an OLE DB connection, using the
' same controls for both jobs depending on Mode. Load reads ConnectionString, DatabaseName and
' Mode, so callers set them before showing the form. Load opens the shared connection cn, moves it
' to master and fills the database list from sp_helpdb. The action button checks both fields, then
' runs a parameterized BACKUP or RESTORE statement on cn. cn is closed when the form closes.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Public Class frmBackupDatabase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' If this is empty, Load builds one through the Data Link dialog and stores the result back
    ''' here.
    ''' </summary>
    Public ConnectionString As String
    ''' <summary>
    ''' Only sets the starting text of the database box; Load turns an empty value into "master".
    ''' </summary>
    Public DatabaseName As String
    ''' <summary>
    ''' Opened in Load and reused by every command; closed in the Closed handler.
    ''' </summary>
    Private cn As OleDb.OleDbConnection
    ''' <summary>
    ''' Selects the save or open dialog, the statement to run, and the captions Load sets.
    ''' </summary>
    Public Mode As BackupMode

    Private Sub bttnSFD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnSFD.Click
        If Mode = BackupMode.Backup Then
            Dim SFD As SaveFileDialog
            SFD = New SaveFileDialog
            SFD.Filter = "Data Files (*.DAT)|*.DAT|All Files (*.*)|*.*"
            SFD.ShowDialog()
            ' Cancelling leaves FileName empty, so the existing path is kept.
            If SFD.FileName <> "" Then
                txtBackupPath.Text = SFD.FileName
            End If
        Else
            Dim OFD As OpenFileDialog

            OFD = New OpenFileDialog
            OFD.Filter = "Data Files (*.DAT)|*.DAT|All Files (*.*)|*.*"
            OFD.ShowDialog()
            If OFD.FileName <> "" Then
                txtBackupPath.Text = OFD.FileName
            End If
        End If
    End Sub

    Private Sub bttnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnCancel.Click
        Me.Close()
    End Sub

    Private Sub bttnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnBackup.Click
        ' The combo text can be typed as well as picked, so it is checked here instead of relying
        ' on the list.
        If cboDatabase.Text = "" Then
            MessageBox.Show("Please specify a database", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If txtBackupPath.Text = "" Then
            MessageBox.Show("Please specify a file location", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Mode = BackupMode.Backup Then
            BackupDatabase(cboDatabase.Text, txtBackupPath.Text)
        Else
            RestoreDatabase(cboDatabase.Text, txtBackupPath.Text)
        End If
    End Sub

    Private Sub BackupDatabase(ByVal Database As String, ByVal Path As String)
        If System.IO.File.Exists(Path) = True Then
            Dim Result As DialogResult
            Result = MessageBox.Show("The backup file already exists.  Overwrite?", "WARNING", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If Result = DialogResult.No Then
                MessageBox.Show("Please choose a different backup location", "BACKUP INCOMPLETE", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Else
                ' If Delete throws, the backup stops only when the file is still present; if it is
                ' gone anyway, the backup goes ahead.
                Try
                    System.IO.File.Delete(Path)
                Catch e As Exception
                    If System.IO.File.Exists(Path) = True Then
                        MessageBox.Show("Unable to overwrite the file.  Check the file permissions or choose a new location", "BACKUP INCOMPLETE", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                End Try
            End If
        End If
        Dim SQL As String

        ' SQL Server resolves the TO DISK path on the server, while the overwrite check above uses
        ' this machine's file system.
        SQL = "BACKUP DATABASE ? TO DISK = ?"

        Dim cmd As OleDbCommand
        cmd = New OleDbCommand(SQL, cn)

        Dim parm1 As OleDbParameter
        parm1 = New OleDbParameter("P1", Database)

        Dim parm2 As OleDbParameter
        parm2 = New OleDbParameter("P2", Path)

        cmd.Parameters.Add(parm1)
        cmd.Parameters.Add(parm2)

        Try
            cmd.ExecuteNonQuery()
            MessageBox.Show("Database Backup Completed", "Database Backup", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch e As Exception
            ' Server errors are shown in full, and the form stays open for another attempt.
            MessageBox.Show(e.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' RESTORE replaces the database with the backup file's contents, so the file must exist.
    ''' </summary>
    Private Sub RestoreDatabase(ByVal Database As String, ByVal Path As String)
        If System.IO.File.Exists(Path) = False Then
            MessageBox.Show("The backup file does not exist.  Please choose a different backup file", "RESTORE INCOMPLETE", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The ? markers bind by position, so the database goes before the file.
        Dim cmd As New OleDbCommand("RESTORE DATABASE ? FROM DISK = ?", cn)
        cmd.Parameters.Add("P1", Database)
        cmd.Parameters.Add("P2", Path)

        Try
            cmd.ExecuteNonQuery()
            MessageBox.Show("Database Restore Completed", "Database Restore", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch e As Exception
            MessageBox.Show(e.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BackupDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ConnectionString = "" Then
            ' PromptEdit takes the connection as Object by reference; with Option Strict Off, the
            ' Object can be assigned back to objcn.
            Dim Links As MSDASC.DataLinks
            Dim objcn As ADODB.Connection
            Dim pvt As Object
            objcn = New ADODB.Connection
            objcn.ConnectionString = "Provider=SQLOLEDB;Data Source=(local);Integrated Security=SSPI"
            Links = New MSDASC.DataLinks
            pvt = objcn
            Links.PromptEdit(pvt)
            objcn = pvt
            ConnectionString = objcn.ConnectionString
        End If
        If DatabaseName = "" Then
            DatabaseName = "master"
        End If
        cboDatabase.Text = DatabaseName
        Try
            cn = New OleDbConnection(ConnectionString)
            cn.Open()
            ' Switching to master means the connection is not left on a database that RESTORE
            ' might replace, whatever catalog the string names.
            cn.ChangeDatabase("master")
            GetDBNames()
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The designer captions are for backup, so only restore mode relabels them.
        If Mode = BackupMode.Restore Then
            Me.Text = "Restore Database"
            bttnBackup.Text = "Restore"
            lblLocation.Text = "Select Backup File:"
        End If
    End Sub

    Private Sub frmBackupDatabase_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Not cn Is Nothing Then cn.Close()
    End Sub

    Private Sub GetDBNames()
        Dim cmd As OleDbCommand

        ' sp_helpdb returns one row per database, and its Name column fills the list; clearing the
        ' list first prevents duplicates when it is reloaded.
        cmd = New OleDbCommand("exec sp_helpdb", cn)
        cboDatabase.Items.Clear()

        Dim rs As OleDbDataReader
        Try
            rs = cmd.ExecuteReader
            While rs.Read
                cboDatabase.Items.Add(rs("Name"))
            End While
        Catch ex As Exception
            ' If this fails, the list stays empty, but the typed or default name can still be
            ' used.
            MessageBox.Show(ex.ToString)
        Finally
            If Not rs Is Nothing Then
                rs.Close()
                rs = Nothing
            End If
        End Try
    End Sub

End Class
