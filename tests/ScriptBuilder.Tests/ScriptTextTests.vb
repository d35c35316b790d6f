''' <summary>
''' vbScript's text for each script type, from criteria of every kind that the test puts in.
''' </summary>
Public Class ScriptTextTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a fresh database with this one
    ''' script.
    ''' </summary>
    Private ScriptID As Integer

    Public Sub New()
        InstallDatabase()
        ScriptID = AddScript("Logon")
        Dim data As New SBData
        ' Each AddCriteria call pairs a kind with a flag, and the tests below show how each pair
        ' is written: kind 1 with flag 0 gives BeginsWith(ComputerName, ...), 1 with 3 gives
        ' ComputerName =, 1 with 1 gives EndsWith, 2 gives IsMember, and 3 gives UserName =.
        Dim lab As Integer = data.AddCriteria("LAB", 1, 0, ScriptID)
        data.AddPrinter("\\srv\hp", True, lab, False)
        data.AddPrinter("HP", True, data.AddCriteria("PC1", 1, 3, ScriptID), True)
        ' The drive script writes %UserName% in lower case inside a Replace on UserName.
        data.AddDrive("\\srv\home\%UserName%", "H", data.AddCriteria("STAFF", 2, 0, ScriptID))
        data.AddDrive("\\srv\apps", "P", data.AddCriteria("01", 1, 1, ScriptID))
        ' The two-line code is written inside the IF with each line indented by a tab.
        data.AddCustomScript(data.AddCriteria("BOB", 3, 0, ScriptID), AddCustomFunction("Hello", "a" & vbCrLf & "b"))
        ' DEPT gets no printer, drive or custom script under it.
        data.AddCriteria("DEPT", 1, 2, ScriptID)
        ' The global custom header must appear only in the custom and combined scripts.
        Command("UPDATE Global SET GlobalCustomHeader = ? WHERE ID = 1", "' shared custom header").ExecuteNonQuery()
    End Sub

    Private Function Text(ByVal type As enumScriptType) As String
        Return New vbScript(ScriptID, type).ScriptText
    End Function

    <Fact>
    Public Sub PrinterScriptHoldsOnlyPrinters()
        Dim s As String = Text(enumScriptType.PrinterScript)
        ' The OptionExplicit True and OnErrorResumeNext False set by AddScript decide the header
        ' lines.
        Assert.Contains("OPTION EXPLICIT" & vbCrLf, s)
        Assert.DoesNotContain("ON ERROR RESUME NEXT", s)
        Assert.Contains("IF BeginsWith(ComputerName,""LAB"") THEN" & vbCrLf & vbTab & "AddPrinter ""\\srv\hp"", True" & vbCrLf & "END IF", s)
        ' The PC1 printer, added with True as the last argument, is written as a SetDefaultPrinter
        ' call rather than as AddPrinter.
        Assert.Contains("IF ComputerName = ""PC1"" THEN" & vbCrLf & vbTab & "objNetwork.SetDefaultPrinter ""HP""", s)
        Assert.DoesNotContain("MapDrive ""H:""", s)
        Assert.DoesNotContain("IF InStr", s)
        Assert.DoesNotContain("shared custom header", s)
    End Sub

    <Fact>
    Public Sub DriveScriptHoldsOnlyDrives()
        Dim s As String = Text(enumScriptType.DriveScript)
        Assert.Contains("IF IsMember(""STAFF"") THEN" & vbCrLf & vbTab & "MapDrive ""H:"",Replace(""\\srv\home\%username%"", ""%username%"", UserName)", s)
        Assert.Contains("IF EndsWith(ComputerName,""01"") THEN" & vbCrLf & vbTab & "MapDrive ""P:"", ""\\srv\apps""", s)
        Assert.DoesNotContain("AddPrinter ""\\srv\hp""", s)
    End Sub

    <Fact>
    Public Sub CustomScriptHoldsTheFunctionsAndCustomHeaders()
        Dim s As String = Text(enumScriptType.CustomScript)
        Assert.Contains("IF UserName = ""BOB"" THEN" & vbCrLf & vbTab & "a" & vbCrLf & vbTab & "b" & vbCrLf & "END IF", s)
        Assert.Contains("' shared custom header", s)
        Assert.DoesNotContain("MapDrive ""H:""", s)
    End Sub

    <Fact>
    Public Sub CombinedScriptHoldsEverything()
        Dim s As String = Text(enumScriptType.CombinedScript)
        Assert.Contains("AddPrinter ""\\srv\hp"", True", s)
        Assert.Contains("MapDrive ""H:""", s)
        Assert.Contains(vbTab & "a" & vbCrLf, s)
        Assert.Contains("' shared custom header", s)
        ' The combined script carries the MapDrive function definition as well as its calls.
        Assert.Contains("Function MapDrive(Byval Drive, Byval Path)", s)
    End Sub
End Class
