''' <summary>
''' SBData's rules for adding and deleting what a criterion holds, as frmAdd and the tree's menus use
''' them.
''' </summary>
Public Class DataRulesTests
    ''' <summary>
    ''' Builds an add dialog for a computer criterion named "lab" with the first flag chosen; the
    ''' lower-case name lets the tests check that it is stored upper-cased. The tests use mode 0 for
    ''' printers and mode 1 for drives.
    ''' </summary>
    Private Function NewAddForm(ByVal mode As Integer, ByVal scriptID As Integer) As frmAdd
        Dim f As New frmAdd
        f.Mode = mode
        f.ScriptID = scriptID
        f.chkComputer.Checked = True
        f.cboFlag.SelectedIndex = 0
        f.txtComputerName.Text = "lab"
        Return f
    End Function

    <Fact>
    Public Sub AddFormReusesTheCriterionAndSkipsDuplicates()
        InstallDatabase()
        Dim scriptID As Integer = AddScript("Logon")
        ' Runs the same printer and drive adds twice, so the second pass must find the criterion
        ' made by the first and must not add a second printer or drive row.
        For i As Integer = 1 To 2
            Dim printer As frmAdd = NewAddForm(0, scriptID)
            printer.cboPrintServer.Text = "\\srv\hp"
            Click(printer, "bttnAddPrinter_Click")
            Dim drive As frmAdd = NewAddForm(1, scriptID)
            drive.cboDrive.Text = "h:"
            drive.txtUNC.Text = Path.GetTempPath()
            Click(drive, "bttnAddDrive_Click")
        Next
        ' The criterion keeps one upper-cased row, "lab" becoming "LAB", and the drive "h:" is
        ' stored as the bare upper-case letter "H".
        Assert.Equal("LAB", Scalar("SELECT Data FROM Criteria"))
        Assert.Equal(1L, Scalar("SELECT Count(*) FROM Criteria"))
        Assert.Equal(1L, Scalar("SELECT Count(*) FROM Printers"))
        Assert.Equal("H", Scalar("SELECT Drive FROM MappedDrives"))
        Assert.Equal(1L, Scalar("SELECT Count(*) FROM MappedDrives"))
    End Sub

    <Fact>
    Public Sub AddFormStoresALocalPrinterAsDefault()
        InstallDatabase()
        Dim scriptID As Integer = AddScript("Logon")
        Dim f As frmAdd = NewAddForm(0, scriptID)
        ' Choosing this printer type must set both the local and the default flag on the stored
        ' row.
        f.cboPrinterType.Text = "Local Printer - Set as default"
        f.txtPrinterName.Text = "HP"
        Click(f, "bttnAddPrinter_Click")
        Assert.Equal(True, Scalar("SELECT LocalPrinter FROM Printers"))
        Assert.Equal(True, Scalar("SELECT DefaultPrinter FROM Printers"))
    End Sub

    <Fact>
    Public Sub TheCriterionGoesWithItsLastChild()
        InstallDatabase()
        Dim data As New SBData
        Dim cid As Integer = data.AddCriteria("LAB", 1, 0, AddScript("Logon"))
        data.AddPrinter("\\srv\hp", False, cid, False)
        data.AddDrive("\\srv\home", "H", cid)
        data.AddCustomScript(cid, AddCustomFunction("Hello", "x"))

        ' The printer and the drive are deleted first, while the custom script still hangs under
        ' the criterion, so GetCID must still find the same CID.
        Assert.True(data.DeletePrinter(CType(Scalar("SELECT PrimaryKey FROM Printers"), Guid)))
        Assert.True(data.DeleteDrive(CType(Scalar("SELECT PrimaryKey FROM MappedDrives"), Guid)))
        Assert.Equal(cid, data.GetCID("LAB", 1, 0, CInt(Scalar("SELECT ScriptID FROM Scripts"))))
        ' Removing the last child, the custom script, must take the criterion row with it, leaving
        ' Criteria empty.
        Assert.True(data.RemoveScript(CType(Scalar("SELECT PrimaryKey FROM CustomScript"), Guid)))
        Assert.Equal(0L, Scalar("SELECT Count(*) FROM Criteria"))
    End Sub

    <Fact>
    Public Sub DeletingACustomFunctionRemovesItsUses()
        InstallDatabase()
        Dim data As New SBData
        Dim cid As Integer = data.AddCriteria("STAFF", 2, 0, AddScript("Logon"))
        Dim codeID As Guid = AddCustomFunction("Hello", "x")
        data.AddCustomScript(cid, codeID)
        ' Adding the same function to the same criterion a second time must leave a single
        ' CustomScript row.
        data.AddCustomScript(cid, codeID)
        Assert.Equal(1L, Scalar("SELECT Count(*) FROM CustomScript"))
        ' Deleting the function with True must also remove every CustomScript row that uses it.
        Assert.True(data.DeleteScript(codeID, True))
        Assert.Equal(0L, Scalar("SELECT Count(*) FROM CustomScript"))
        Assert.Equal(0L, Scalar("SELECT Count(*) FROM CustomFunctions"))
    End Sub

    <Fact>
    Public Sub SetDefaultTogglesTheNamedPrinter()
        InstallDatabase()
        Dim data As New SBData
        Dim cid As Integer = data.AddCriteria("LAB", 1, 0, AddScript("Logon"))
        data.AddPrinter("\\srv\hp", False, cid, False)
        data.AddPrinter("\\srv\color", False, cid, False)
        ' SetDefault picks the printer by its print server within the criterion, marking only that
        ' one; the other printer stays False.
        data.SetDefault(cid, "\\srv\hp", True)
        Assert.Equal(True, Scalar("SELECT DefaultPrinter FROM Printers WHERE PrintServer = ?", "\\srv\hp"))
        Assert.Equal(False, Scalar("SELECT DefaultPrinter FROM Printers WHERE PrintServer = ?", "\\srv\color"))
        data.SetDefault(cid, "\\srv\hp", False)
        Assert.Equal(False, Scalar("SELECT DefaultPrinter FROM Printers WHERE PrintServer = ?", "\\srv\hp"))
        ' GetPrinterGUID finds a printer's PrimaryKey from its print server and CID.
        Assert.Equal(Scalar("SELECT PrimaryKey FROM Printers WHERE PrintServer = ?", "\\srv\color"), data.GetPrinterGUID("\\srv\color", cid))
    End Sub
End Class
