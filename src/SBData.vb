' Wraps one OLE DB connection, opened in the constructor from AppSettings.ConnectionString and
' closed by Dispose, which every method reuses to read and change Criteria rows and the Printers,
' MappedDrives and CustomScript rows attached to them by CID. The add methods first check for an
' identical row and insert only when none exists. AddCriteria inserts a row and then looks its CID
' up again through GetCID. DeletePrinter, DeleteDrive and RemoveScript read a row's CID before
' deleting it, then call DeleteCriteriaIfChildless so a Criteria row goes once nothing refers to
' it.
Imports Microsoft.VisualBasic
Imports System.Data.OleDb

Friend Class SBData


#Region "Fields"
    ''' <summary>
    ''' Opened once in New and shared by every command, this connection stays open until Dispose is
    ''' called.
    ''' </summary>
    Private cn As OleDbConnection
#End Region

    Public Sub New()
        cn = New OleDbConnection(AppSettings.ConnectionString)
        cn.Open()
    End Sub

    ''' <summary>
    ''' Looks up a Criteria row by all four columns. OLE DB binds the ? placeholders by position, so
    ''' the Add calls must follow the WHERE order, and the @ names are ignored. If several rows
    ''' match, ExecuteScalar yields the first row's CID. With no match it yields Nothing, which CInt
    ''' turns into 0.
    ''' </summary>
    Public Function GetCID(ByVal Data As String, ByVal Type As Integer, ByVal Flag As Integer, ByVal ScriptID As Integer) As Integer
        Dim retVal As Integer
        Dim sql As String
        Dim cmd As OleDbCommand
        sql = "SELECT CID FROM Criteria WHERE Data = ? AND Type = ? AND Flag = ? AND ScriptID = ?"
        cmd = New OleDbCommand(sql, cn)
        cmd.Parameters.Add("@Data", Data)
        cmd.Parameters.Add("@Type", Type)
        cmd.Parameters.Add("@Flag", Flag)
        cmd.Parameters.Add("@ScriptID", ScriptID)
        retVal = CInt(cmd.ExecuteScalar())
        Return retVal
    End Function

    ''' <summary>
    ''' Clears every child table for a CID and then the Criteria row itself with one command. Only
    ''' CommandText changes, so the single bound CID parameter serves all four statements.
    ''' </summary>
    Public Function DeleteCID(ByVal CID As Integer)
        Dim sql As String
        Dim cmd As OleDbCommand
        sql = "DELETE FROM Printers WHERE CID = ?"
        cmd = New OleDbCommand(sql, cn)
        cmd.Parameters.Add("@CID", CID)
        cmd.ExecuteNonQuery()
        cmd.CommandText = "DELETE FROM MappedDrives WHERE CID = ?"
        cmd.ExecuteNonQuery()
        cmd.CommandText = "DELETE FROM CustomScript WHERE CID = ?"
        cmd.ExecuteNonQuery()
        cmd.CommandText = "DELETE FROM Criteria WHERE CID = ?"
        cmd.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Returns each print server name once, sorted, among the non-local printers under any criteria
    ''' of the given script.
    ''' </summary>
    Public Function GetPrinterList(ByVal ScriptID) As DataTable
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim da As OleDbDataAdapter
        Dim dt As DataTable
        sql = "SELECT DISTINCT PrintServer FROM Printers P JOIN Criteria C on P.CID = C.CID WHERE C.ScriptID = ? AND LocalPrinter = 0 ORDER BY PrintServer"
        cmd = New OleDbCommand(sql, cn)
        cmd.Parameters.Add("@ScriptID", ScriptID)
        da = New OleDbDataAdapter(cmd)
        dt = New DataTable("Printers")
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>
    ''' With Cascade set, the CustomScript links that use the code are removed first, and then the
    ''' CustomFunctions row with that CodeID.
    ''' </summary>
    Public Function DeleteScript(ByVal CodeID As Guid, ByVal Cascade As Boolean) As Boolean
        Dim sql As String
        Dim cmd As OleDbCommand
        If Cascade = True Then
            sql = "DELETE FROM CustomScript WHERE CodeID = ?"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", CodeID)
            cmd.ExecuteNonQuery()
        End If
        sql = "DELETE CustomFunctions WHERE CodeID = ?"
        cmd = New OleDbCommand(sql, cn)
        cmd.Parameters.Add("@P1", CodeID)
        cmd.ExecuteNonQuery()
        Return True
    End Function

    ''' <summary>
    ''' Reads the link's CID before deleting it, because the row is gone afterwards and the CID is
    ''' still needed to prune its Criteria row.
    ''' </summary>
    Public Function RemoveScript(ByVal PK As Guid) As Boolean
        Dim cmd As OleDbCommand
        Dim sql As String
        Dim CID As Integer = 0
        Dim result As Integer
        cmd = New OleDbCommand("SELECT CID FROM CustomScript WHERE PrimaryKey = ?", cn)
        cmd.Parameters.Add("@P1", PK)
        CID = CInt(cmd.ExecuteScalar())
        sql = "DELETE CustomScript WHERE PrimaryKey = ?"
        cmd.CommandText = sql
        result = cmd.ExecuteNonQuery()
        DeleteCriteriaIfChildless(CID)
        If result = 1 Then
            Return True
        Else

        End If
    End Function


    ''' <summary>
    ''' Sets or clears the default flag on the printer matched by CID and server. The flag parameter
    ''' is added first to follow the order of the ? marks.
    ''' </summary>
    Public Function SetDefault(ByVal CID As Integer, ByVal PrintServer As String, ByVal DefaultPrinter As Boolean)
        Dim sql As String
        Dim cmd As OleDbCommand
        sql = "UPDATE Printers SET DefaultPrinter = ? WHERE CID = ? AND PrintServer = ?"
        cmd = New OleDbCommand(sql, cn)
        cmd.Parameters.Add("@DefaultPrinter", DefaultPrinter)
        cmd.Parameters.Add("@CID", CID)
        cmd.Parameters.Add("@PrintServer", PrintServer)
        cmd.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Inserts a Criteria row and returns its CID by querying back on the same four values, since
    ''' ExecuteNonQuery reports only an affected-row count.
    ''' </summary>
    Public Function AddCriteria(ByVal Data As String, ByVal Type As Integer, ByVal Flag As Integer, ByVal ScriptID As Integer) As Integer
        Dim sql As String
        sql = "INSERT INTO Criteria (Data, Type, Flag, ScriptID) VALUES  (?,?,?,?)"
        Dim cmd As New OleDbCommand(sql, cn)
        cmd.Parameters.Add("@Data", Data)
        cmd.Parameters.Add("@Type", Type)
        cmd.Parameters.Add("@Flag", Flag)
        cmd.Parameters.Add("@ScriptID", ScriptID)
        cmd.ExecuteNonQuery()
        Return GetCID(Data, Type, Flag, ScriptID)
    End Function

    ''' <summary>
    ''' Returns True when at least one Printers row already has this server under this CID.
    ''' AddPrinter uses it to skip duplicates.
    ''' </summary>
    Public Function PrinterExists(ByVal PrintServer As String, ByVal CID As Integer) As Boolean
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim result As Integer
        sql = "SELECT Count(*) FROM Printers WHERE PrintServer = ? AND CID = ?"
        cmd = New OleDbCommand(sql, cn)
        cmd.Parameters.Add("@PrintServer", PrintServer)
        cmd.Parameters.Add("@CID", CID)
        result = CInt(cmd.ExecuteScalar())
        If result > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Inserts only when the server is not yet attached to the CID. A repeat call therefore leaves
    ''' the existing row, with its DefaultPrinter and LocalPrinter values, unchanged. Insert errors
    ''' are shown to the user and not rethrown.
    ''' </summary>
    Public Function AddPrinter(ByVal PrintServer As String, ByVal DefaultPrinter As Boolean, ByVal CID As Integer, ByVal Local As Boolean)
        Dim sql As String
        If PrinterExists(PrintServer, CID) = False Then
            sql = "INSERT INTO Printers (PrintServer, DefaultPrinter, CID, LocalPrinter) VALUES(?,?,?,?)"
            Dim cmd As New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", PrintServer)
            cmd.Parameters.Add("@P2", DefaultPrinter)
            cmd.Parameters.Add("@P3", CID)
            cmd.Parameters.Add("@P4", Local)
            Try
                cmd.ExecuteScalar()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

        End If
    End Function

    Public Function AddDrive(ByVal NetworkPath As String, ByVal Drive As String, ByVal CID As Integer)
        Dim sql As String
        Dim cmd As OleDbCommand
        ' The pre-check matches path, letter and CID together. A call with the same letter but a
        ' different path still reaches the insert.
        If DriveExists(NetworkPath, Drive, CID) = False Then
            sql = "INSERT INTO MappedDrives (NetworkPath,Drive,CID) VALUES (?,?,?)"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", NetworkPath)
            cmd.Parameters.Add("@P2", Drive)
            cmd.Parameters.Add("@P3", CID)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As OleDbException
                ' A unique-key violation on IX_MappedDrives is reported as a drive letter already
                ' used under this criteria. Any other database error gets a general warning.
                If ex.Message.ToString.IndexOf("Violation of UNIQUE KEY constraint 'IX_MappedDrives'") >= 0 Then
                    MessageBox.Show("The selected drive letter is currently in use with this criteria", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Data Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Catch ex As Exception
                MessageBox.Show("Unexpected Error:" & ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
    End Function

    ''' <summary>
    ''' Links a custom function to a criteria only once. An existing CID and CodeID pair is left as
    ''' it is, and insert errors are only displayed.
    ''' </summary>
    Public Function AddCustomScript(ByVal CID As Integer, ByVal CodeID As Guid)
        Dim sql As String
        If CustomScriptExists(CID, CodeID) = False Then
            sql = "INSERT INTO CustomScript (CID,CodeID) VALUES (?,?)"
            Dim cmd As New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", CID)
            cmd.Parameters.Add("@P2", CodeID)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try

        End If
    End Function

    Public Function CustomScriptExists(ByVal CID As Integer, ByVal CodeID As Guid) As Boolean
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim result As Integer
        sql = "SELECT Count(*) FROM CustomScript WHERE CID = ? AND CodeID = ?"
        cmd = New OleDbCommand(sql, cn)
        cmd.Parameters.Add("@P1", CID)
        cmd.Parameters.Add("@P2", CodeID)
        result = CInt(cmd.ExecuteScalar())
        If result < 1 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Takes the CID first, because it cannot be read after the delete. A failed delete is shown
    ''' and counted as zero rows, but the childless check still runs. Returns True only when exactly
    ''' one row was removed.
    ''' </summary>
    Public Function DeletePrinter(ByVal PrimaryKey As Guid) As Boolean
        Dim cmd As OleDbCommand
        Dim CID As Integer = 0
        Dim Result As Integer
        cmd = New OleDbCommand("SELECT CID FROM  Printers WHERE PrimaryKey = ?", cn)
        cmd.Parameters.Add("@P1", PrimaryKey)
        CID = CInt(cmd.ExecuteScalar())
        cmd = New OleDbCommand("DELETE FROM Printers WHERE PrimaryKey = ?", cn)
        cmd.Parameters.Add("@P1", PrimaryKey)
        Try
            Result = cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
            Result = 0
        End Try
        DeleteCriteriaIfChildless(CID)
        If Result = 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Deletes the Criteria row only when no Printers, MappedDrives or CustomScript row still uses
    ''' the CID. It checks in that order and stops at the first nonzero count. For example, CID 5
    ''' with no printers and one mapped drive exits at the second check and keeps its row. The one
    ''' parameter is reused as CommandText changes.
    ''' </summary>
    Private Sub DeleteCriteriaIfChildless(ByVal CID As Integer)
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim count As Integer = -1
        sql = "SELECT Count(*) FROM Printers WHERE CID = ?"
        cmd = New OleDbCommand(sql, cn)
        cmd.Parameters.Add("@P1", CID)
        count = CInt(cmd.ExecuteScalar())
        If count > 0 Then Exit Sub
        cmd.CommandText = "SELECT Count(*) FROM MappedDrives WHERE CID = ?"
        count = CInt(cmd.ExecuteScalar)
        If count > 0 Then Exit Sub
        cmd.CommandText = "SELECT Count(*) FROM CustomScript WHERE CID = ?"
        count = CInt(cmd.ExecuteScalar)
        If count > 0 Then Exit Sub
        cmd.CommandText = "DELETE FROM Criteria WHERE CID = ?"
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same read-CID, delete, then prune sequence as DeletePrinter, but errors from the
    ''' delete are not caught here.
    ''' </summary>
    Public Function DeleteDrive(ByVal PrimaryKey As Guid) As Boolean
        Dim cmd As OleDbCommand
        Dim CID As Integer = 0
        cmd = New OleDbCommand("SELECT CID FROM MappedDrives WHERE PrimaryKey = ?", cn)
        cmd.Parameters.Add("@P1", PrimaryKey)
        CID = CInt(cmd.ExecuteScalar())
        cmd.CommandText = "DELETE FROM MappedDrives WHERE PrimaryKey = ?"
        Dim result As Integer
        result = cmd.ExecuteNonQuery()
        DeleteCriteriaIfChildless(CID)
        If result = 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Includes functions whose ScriptID is NULL alongside those of the given script, ordered by
    ''' description.
    ''' </summary>
    Public Function GetCustomFunctionDescriptions(ByVal ScriptID As Integer) As DataTable
        Dim cmd As New OleDbCommand("SELECT Description, CodeID FROM CustomFunctions WHERE ScriptID = ? OR ScriptID IS NULL ORDER BY Description", cn)
        cmd.Parameters.Add("@P1", ScriptID)
        Dim da As New OleDbDataAdapter(cmd)
        Dim dt As New DataTable("CustomFunctions")
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>
    ''' Tests for an exact duplicate mapping on all three columns. AddDrive skips its insert when
    ''' this returns True.
    ''' </summary>
    Public Function DriveExists(ByVal NetworkPath As String, ByVal Drive As String, ByVal CID As Integer) As Boolean
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim result As Integer
        sql = "SELECT Count(*) FROM MappedDrives WHERE NetworkPath = ? AND Drive = ? AND CID = ?"
        cmd = New OleDbCommand(sql, cn)
        result = 0
        cmd.Parameters.Add("@P1", NetworkPath)
        cmd.Parameters.Add("@P2", Drive)
        cmd.Parameters.Add("@P3", CID)
        result = CInt(cmd.ExecuteScalar())
        If result > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the PrimaryKey of the printer row for a server under a CID. The CID arrives as a
    ''' string and is bound as one.
    ''' </summary>
    Public Function GetPrinterGUID(ByVal PrintServer As String, ByVal CID As String) As Guid
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim result As Guid
        sql = "SELECT PrimaryKey FROM Printers WHERE PrintServer = ? AND CID = ?"
        cmd = New OleDbCommand(sql, cn)
        cmd.Parameters.Add("@P1", PrintServer)
        cmd.Parameters.Add("@P2", CID)
        result = CType(cmd.ExecuteScalar(), Guid)
        Return result
    End Function

    ''' <summary>
    ''' Closes the shared connection, so any method called afterwards finds it closed.
    ''' </summary>
    Public Sub Dispose()
        cn.Close()
    End Sub
End Class
