''' <summary>
''' Each test first installs a fresh ScriptBuilder database, then drives the main form, the code
''' editor and SBData the way a user would, calling private handlers by name. Saved rows are read
''' back with direct SQL or through a second form, so what is checked is what reached the database,
''' not the first form's in-memory table. The tests cover the version check on connect, adding,
''' walking through, deleting and cancelling scripts, building the four script files, and a backup
''' followed by a restore. Changes made straight through SQL set up cases the forms alone would not
''' create, such as functions left behind by a deleted script.
''' </summary>
Public Class DatabaseTests
    <Fact>
    Public Sub InstalledDatabasePassesTheVersionCheck()
        InstallDatabase()
        Assert.Equal("ScriptBuilder1", Scalar("SELECT VersionID FROM Version"))
        Dim f As New frmScriptBuilder
        ' The connection string is set by hand because connect works on f.cn, whose State the test
        ' then checks.
        f.cn.ConnectionString = AppSettings.ConnectionString
        Invoke(f, "connect")
        Assert.Equal(ConnectionState.Open, f.cn.State)
    End Sub

    <Fact>
    Public Sub ScriptSavedThroughTheFormComesBack()
        InstallDatabase()
        Dim f As New frmScriptBuilder
        ' Running the Load handler fills the form's tables from the database before any button is
        ' used.
        Click(f, "frmScriptBuilder_Load")
        Invoke(f, "bttnAdd_Click")
        f.txtName.Text = "Logon"
        f.txtPrinterPath.Text = "printers.vbs"
        Assert.True(CBool(Invoke(f, "UpdateDB")))

        Dim again As New frmScriptBuilder
        Click(again, "frmScriptBuilder_Load")
        ' A second form loads the row, so the values must come from the database rather than from
        ' the first form's unsaved table.
        Dim row As DataRow = CType(Field(again, "dtScripts"), DataTable).Rows(0)
        Assert.Equal("Logon", row("ScriptName"))
        Assert.Equal("printers.vbs", row("PrinterPath"))
        ' The test never sets AutoSave, so True here comes from the add path or the schema.
        Assert.True(CBool(row("AutoSave")))
        ' lblPos reads "position / count": the first of one script.
        Assert.Equal("1 / 1", again.lblPos.Text)
    End Sub

    <Fact>
    Public Sub ASecondScriptIsAddedAndWalkedThrough()
        InstallDatabase()
        AddScript("First")
        Dim f As New frmScriptBuilder
        Click(f, "frmScriptBuilder_Load")
        Invoke(f, "bttnAdd_Click")
        f.txtName.Text = "Second"
        Assert.True(CBool(Invoke(f, "UpdateDB")))
        Assert.Equal(2L, Scalar("SELECT Count(*) FROM Scripts"))
        ' After UpdateDB the form stays on the newly added row, the second of two.
        Assert.Equal("2 / 2", f.lblPos.Text)
        Click(f, "bttnFirst_Click")
        Assert.Equal("First", f.txtName.Text)
    End Sub

    <Fact>
    Public Sub DeletingAScriptWritesOnlyThatRow()
        InstallDatabase()
        AddScript("First")
        AddScript("Second")
        Dim f As New frmScriptBuilder
        Click(f, "frmScriptBuilder_Load")
        CType(Field(f, "dtScripts"), DataTable).Rows(0).Delete()
        ' SavedtScripts returns the number of rows written; 1 shows that only the deleted row went
        ' back, and the unchanged "Second" row was not written.
        Assert.Equal(1, Invoke(f, "SavedtScripts"))
        Assert.Equal("Second", Scalar("SELECT ScriptName FROM Scripts"))
    End Sub

    <Fact>
    Public Sub ANewScriptGetsNoneOfADeletedScriptsFunctions()
        InstallDatabase()
        AddScript("First")
        Dim deleted As Integer = AddScript("Deleted")
        ' The function is tied to the "Deleted" script, and the script row is then removed
        ' directly, so the function's ScriptID no longer matches any script.
        Command("INSERT INTO CustomFunctions (CodeID, Description, ScriptID) VALUES (?, ?, ?)", Guid.NewGuid(), "Old", deleted).ExecuteNonQuery()
        Command("DELETE Scripts WHERE ScriptID = ?", deleted).ExecuteNonQuery()
        Dim editor As New frmEditCode
        editor.ScriptID = AddScript("New")
        Click(editor, "frmEditCode_Load")
        Assert.Equal(0, editor.nodLocalCustomFunctions.Nodes.Count)
    End Sub

    <Fact>
    Public Sub BuildScriptWritesTheFourFiles()
        InstallDatabase()
        Dim data As New SBData
        data.AddPrinter("\\srv\hp", True, data.AddCriteria("LAB", 1, 0, AddScript("Logon")), False)
        Dim f As New frmScriptBuilder
        Click(f, "frmScriptBuilder_Load")
        ' Each run writes into its own new folder, so files from earlier runs cannot satisfy the
        ' checks.
        Dim dir As String = Directory.CreateDirectory(Path.Combine("Build", Guid.NewGuid().ToString())).FullName
        f.txtPrinterPath.Text = Path.Combine(dir, "printers.vbs")
        f.txtDrivePath.Text = Path.Combine(dir, "drives.vbs")
        f.txtCustomPath.Text = Path.Combine(dir, "custom.vbs")
        f.txtCombinedPath.Text = Path.Combine(dir, "combined.vbs")
        Click(f, "bttnBuildScript_Click")
        ' The printer line must appear in the printer and combined files and in neither of the
        ' other two.
        Assert.Contains("AddPrinter ""\\srv\hp"", True", File.ReadAllText(f.txtPrinterPath.Text))
        Assert.Contains("AddPrinter ""\\srv\hp"", True", File.ReadAllText(f.txtCombinedPath.Text))
        Assert.DoesNotContain("AddPrinter ""\\srv\hp""", File.ReadAllText(f.txtDrivePath.Text))
        Assert.DoesNotContain("AddPrinter ""\\srv\hp""", File.ReadAllText(f.txtCustomPath.Text))
    End Sub

    <Fact>
    Public Sub RestoreGivesBackWhatWasBackedUp()
        InstallDatabase()
        AddScript("Kept")
        Dim backup As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".DAT")
        Command("BACKUP DATABASE ? TO DISK = ?", "ScriptBuilder", backup).ExecuteNonQuery()
        Command("DELETE Scripts").ExecuteNonQuery()
        Assert.Equal(0L, Scalar("SELECT Count(*) FROM Scripts"))

        Dim restoreConnection As String = AppSettings.ConnectionString
        ' RESTORE runs on the server-only connection, which names no catalog; the saved string is
        ' put back afterwards so that the following Scalar reads the restored database.
        AppSettings.ConnectionString = Server
        Command("RESTORE DATABASE ? FROM DISK = ?", "ScriptBuilder", backup).ExecuteNonQuery()
        AppSettings.ConnectionString = restoreConnection
        Assert.Equal("Kept", Scalar("SELECT ScriptName FROM Scripts"))
    End Sub

    <Fact>
    Public Sub CancelTakesBackTheEditAndTheAddedScript()
        InstallDatabase()
        AddScript("Logon")
        AddScript("Second")
        AddScript("Third")
        Dim f As New frmScriptBuilder
        ' The form is shown so that the Focus calls below can move focus, which fires the text
        ' box's leave logic.
        f.Show()
        ' Moves from the first script to "Second" before editing it.
        Click(f, "bttnNext_Click")
        Click(f, "bttnEdit_Click")
        f.txtDescription.Focus()
        f.txtDescription.Text = "Changed"
        ' Leaving the text box writes it into the row, as a click on Cancel does.
        f.txtName.Focus()
        Click(f, "bttnCancel_Click")
        ' Cancel must drop the edit that was already written into the row, leaving the description
        ' empty.
        Assert.Equal("", f.txtDescription.Text)
        Click(f, "bttnNext_Click")
        Click(f, "bttnEdit_Click")
        f.txtDescription.Text = "Third script"
        ' Saving an edit to "Third" must not carry the cancelled "Changed" into "Second", whose
        ' Description stays NULL.
        Assert.True(CBool(Invoke(f, "UpdateDB")))
        Assert.Equal(DBNull.Value, Scalar("SELECT Description FROM Scripts WHERE ScriptName = ?", "Second"))

        Click(f, "bttnAdd_Click")
        ' Cancelling an add must remove the new row, leaving three scripts and the form on the
        ' third.
        Click(f, "bttnCancel_Click")
        Assert.Equal("3 / 3", f.lblPos.Text)
        f.Dispose()
    End Sub
End Class
