Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' Exercises forms and helpers that need no database or that read files the test writes in the
''' working folder, along with label edits and a preview that need the database.
''' </summary>
Public Class FormTests
    <Fact>
    Public Sub FormsThatNeedNoDatabaseOpen()
        Dim connectForm As New frmConnect
        ' ErrorText is set before the form is shown, and lblError must carry it afterwards.
        connectForm.ErrorText = "Login failed"
        ' Every form is shown and then disposed, and none is given a database connection.
        For Each f As Form In New Form() {connectForm, New frmScriptSelector, New frmAbout, New DatabaseInstaller}
            f.Show()
            Assert.True(f.Visible)
            f.Dispose()
        Next
        Assert.Equal("Login failed", connectForm.lblError.Text)
    End Sub

    <Fact>
    Public Sub ScriptSelectorReportsTheCheckedType()
        Dim f As New frmScriptSelector
        f.optDriveScript.Checked = True
        ' OK with the drive option checked must report DriveScript and leave Canceled False.
        Click(f, "bttnOK_Click")
        Assert.False(f.Canceled)
        Assert.Equal(enumScriptType.DriveScript, f.ScriptType)
    End Sub

    <Fact>
    Public Sub ChangeValueSavesTheProgramsConfig()
        ' ChangeValue writes to the config file beside the running executable, so the test creates
        ' that file first and deletes it afterwards.
        Dim config As String = Application.ExecutablePath & ".config"
        File.WriteAllText(config, "<configuration><appSettings><add key=""ShowSettings"" value=""True"" /></appSettings></configuration>")
        Assert.True(New AppSettings().ChangeValue("ShowSettings", "False"))
        Assert.Contains("value=""False""", File.ReadAllText(config))
        File.Delete(config)
    End Sub

    <Fact>
    Public Sub EditedLabelsAreStoredTheWayTheTreeShowsThem()
        InstallDatabase()
        Dim data As New SBData
        Dim cid As Integer = data.AddCriteria("LAB", 1, 0, AddScript("Logon"))
        data.AddDrive("\\srv\home", "H", cid)
        Dim f As New frmScriptBuilder
        Click(f, "frmScriptBuilder_Load")

        ' Tree nodes are keyed by their row keys: the criterion by its CID, the drive by its
        ' PrimaryKey.
        Dim criterion As Node = f.tc1.GetNodeFromKey(Scalar("SELECT CID FROM Criteria"))
        Dim rename As New LabelEditEventArgs(criterion, "lab2")
        Invoke(f, "tc1_AfterLabelEdit", f.tc1, rename)
        ' The edited label "lab2" is upper-cased both in the event arguments, which sets what the
        ' tree shows, and in the stored Data.
        Assert.Equal("LAB2", rename.Label)
        Assert.Equal("LAB2", Scalar("SELECT Data FROM Criteria"))

        Dim drive As Node = f.tc1.GetNodeFromKey(Scalar("SELECT PrimaryKey FROM MappedDrives"))
        Dim letter As New LabelEditEventArgs(drive, "i:")
        Invoke(f, "tc1_AfterLabelEdit", f.tc1, letter)
        ' A drive letter typed as "i:" is shown as "I:\" but stored as the bare "I".
        Assert.Equal("I:\", letter.Label)
        Assert.Equal("I", Scalar("SELECT Drive FROM MappedDrives"))
    End Sub

    <Fact>
    Public Sub BrowseListsTheSharesOfAPrintServer()
        Directory.CreateDirectory("PrintServers")
        ' The file named after the server lists its shares one per line; the blank line must be
        ' skipped, giving two nodes with "ColorLaser" sorted first.
        File.WriteAllLines(Path.Combine("PrintServers", "PRINTSRV1"), New String() {"HP4050", "", "ColorLaser"})
        Dim f As New frmSelectPrinter
        f.cboPrintServers.Text = "PRINTSRV1"
        f.ListPrintShares()
        Assert.Equal(2, f.tcPrinters.Nodes.Count)
        Assert.Equal("ColorLaser", f.tcPrinters.Nodes(0).Text)
        f.tcPrinters.SelectedNode = CType(f.tcPrinters.Nodes(1), Node)
        Click(f, "bttnAdd_Click")
        ' The chosen share is joined to its server as a UNC path.
        Assert.Equal("\\PRINTSRV1\HP4050", f.PrintServer)

        ' As the timer starts it: on a worker thread, while the dialog is open.
        InstallDatabase()
        Dim shown As New frmSelectPrinter
        shown.Show()
        shown.cboPrintServers.Text = "PRINTSRV1"
        Dim failure As Exception = Nothing
        Dim worker As New Threading.Thread(Sub()
                                               Try
                                                   shown.ListPrintShares()
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                           End Sub)
        ' With the check on, touching the dialog's controls from the worker without marshalling
        ' throws, which is caught into failure; the DoEvents loop keeps this thread pumping
        ' messages so that calls marshalled from the worker can run instead of blocking.
        Control.CheckForIllegalCrossThreadCalls = True
        worker.Start()
        Do While worker.IsAlive
            Application.DoEvents()
        Loop
        ' The check is turned off again because it is a process-wide setting.
        Control.CheckForIllegalCrossThreadCalls = False
        Assert.Null(failure)
        Assert.Equal(2, shown.tcPrinters.Nodes.Count)
        shown.Dispose()

        Dim unknown As New frmSelectPrinter
        unknown.cboPrintServers.Text = "NOSUCHSERVER"
        unknown.ListPrintShares()
        ' A server with no file gives the status message and an empty tree.
        Assert.Equal("Computer could not be contacted.", unknown.sb1.Text)
        Assert.Equal(0, unknown.tcPrinters.Nodes.Count)
    End Sub

    <Fact>
    Public Sub GroupsComeFromTheDirectory()
        ' The groups come from this file one per line; the blank line is skipped and the rows are
        ' sorted by name.
        File.WriteAllLines("Directory", New String() {"Staff", "", "Domain Admins"})
        Dim f As New frmScriptBuilder
        Invoke(f, "GetGroups")
        Dim groups As DataTable = CType(Field(f, "dtGroups"), DataTable)
        Assert.Equal(2, groups.Rows.Count)
        Assert.Equal("Domain Admins", groups.Rows(0)("Name"))
        Assert.Equal("Staff", groups.Rows(1)("Name"))
    End Sub

    <Fact>
    Public Sub PreviewShowsTheScriptInNotepad()
        InstallDatabase()
        Dim scriptID As Integer = AddScript("Logon")
        Dim data As New SBData
        data.AddPrinter("\\srv\hp", True, data.AddCriteria("LAB", 1, 0, scriptID), False)
        Dim bin As String = Directory.CreateDirectory(Path.Combine("Notepad", Guid.NewGuid().ToString())).FullName
        Dim shown As String = Path.Combine(bin, "shown.vbs")
        ' A shell script named Notepad.exe copies the file it is given to shown.vbs; it is made
        ' executable and placed first on PATH so that the preview starts it.
        File.WriteAllText(Path.Combine(bin, "Notepad.exe"), "#!/bin/sh" & vbLf & "cp ""$1"" """ & shown & """" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(bin, "Notepad.exe") & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))

        Dim script As New vbScript(scriptID, enumScriptType.PrinterScript)
        ' Constructing vbScript must leave its connection closed.
        Assert.Equal(ConnectionState.Closed, CType(Field(script, "cn").State, ConnectionState))
        script.PreviewScript()
        ' The preview process runs on its own, so the test waits up to 50 polls of 100 ms, five
        ' seconds, for the copy to appear.
        For i As Integer = 1 To 50
            If File.Exists(shown) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The previewed file must hold exactly the generated ScriptText.
        Assert.Equal(script.ScriptText, File.ReadAllText(shown))
    End Sub
End Class
