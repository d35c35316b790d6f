' Builds the text of a VBScript from an OLE DB database and writes that text to a file, which can
' then be previewed in Notepad or started through the shell. The constructor reads the script's
' own header and footer texts, the shared texts in the Global row, and the script's criteria with
' their printers, mapped drives and custom code. It assembles these, in order, into a banner and
' setup block, headers, one IF block per criterion, footers and a set of built-in helper
' functions, and stores the result in the read-only ScriptText. The enumScriptType passed in
' decides which kinds of actions and custom sections are included. PreviewScript and RunScript
' both go through WriteScript, so they act on the text fixed at construction.
Imports System
Imports System.Data
Imports System.Text
Imports System.CodeDom
Imports Microsoft.CSharp
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.IO
Imports ScriptBuilder.AppSettings
Imports ADODB


Friend Class vbScript

    ''' <summary>
    ''' Assigned once at the end of the constructor; WriteScript writes exactly this text.
    ''' </summary>
    Public ReadOnly ScriptText As String
    ''' <summary>
    ''' Opened at the start of the constructor and closed at its end; the GetGlobal helpers run
    ''' their queries on it, so they work only while the constructor holds it open.
    ''' </summary>
    Private cn As OleDbConnection


    ''' <summary>
    ''' Values of the Criteria.Flag column for computer-name criteria; for example, Flag 0 with Data
    ''' LAB produces IF BeginsWith(ComputerName,"LAB") THEN.
    ''' </summary>
    Private Const intBeginsWith As Integer = 0
    Private Const intEndsWith As Integer = 1
    Private Const intContains As Integer = 2
    Private Const intEquals As Integer = 3


    'Returns the script consisting of header, creteria conditions and footer
    Public Sub New(ByVal ScriptID As Integer, ByVal ScriptType As enumScriptType)
        Dim strScript As New System.Text.StringBuilder
        Dim cmd As OleDbCommand
        Dim rowCriteria, rowPrinter, rowDrives As DataRow
        Dim adp As OleDbDataAdapter
        Dim ds As DataSet
        Dim rdr As OleDbDataReader
        Dim strScriptFooter, strScriptHeader, strCustomScriptHeader, StrCustomScriptFooter As String

        'Connect to DB
        cn = New OleDbConnection(AppSettings.ConnectionString)
        ' The connection stays open while the constructor runs, because the GetGlobal helpers run
        ' their queries on cn; it is closed once the text is built.
        cn.Open()

        ' OLE DB binds ? placeholders by position, so the parameter name given to Add does not
        ' matter.
        cmd = New OleDbCommand("SELECT * FROM Scripts WHERE ScriptID = ?", cn)
        cmd.Parameters.Add("@ScriptID", ScriptID)

        Try
            rdr = cmd.ExecuteReader()

            ' The exception is caught just below and shown in a message box, after which
            ' construction goes on; the header and footer variables then stay Nothing, which VB
            ' string comparison treats as "", so their sections are skipped.
            If Not rdr.HasRows Then
                Throw New Exception("Script does not exist")
            End If

            ' Only the first returned row is read.
            rdr.Read()

            'Get script header and footer
            strScriptHeader = rdr.Item("ScriptHeader").ToString()
            strScriptFooter = rdr.Item("ScriptFooter").ToString()
            StrCustomScriptFooter = rdr.Item("CustomScriptFooter").ToString()
            strCustomScriptHeader = rdr.Item("CustomScriptHeader").ToString()

            ' The two columns are late-bound to GetHeader's Boolean parameters and decide whether
            ' OPTION EXPLICIT and ON ERROR RESUME NEXT are emitted.
            strScript.Append(GetHeader(rdr.Item("OptionExplicit"), rdr.Item("OnErrorResumeNext")))

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        Finally

            'Clean up the reader
            If Not rdr Is Nothing Then
                rdr.Close()
                rdr = Nothing
            End If

        End Try


        'Get User specified script header
        If strScriptHeader <> "" Then
            ' The script's own header follows the banner and setup lines from GetHeader and comes
            ' before any global sections.
            strScript.Append("'~~~~~~~~~~~~~~ User Script Header ~~~~~~~~~~~~~~~~~~~~~~~" & vbCrLf)
            strScript.Append(strScriptHeader & vbCrLf)
        End If


        ' Custom and Combined scripts get three header sections in this order: the script's custom
        ' header, the global header, then the global custom header; every other type gets only the
        ' global header.
        If ScriptType = enumScriptType.CustomScript Or ScriptType = enumScriptType.CombinedScript Then
            'Global Custom Script Header
            If strCustomScriptHeader <> "" Then
                strScript.Append("'~~~~~~~~~~~~~~ Custom Script Header ~~~~~~~~~~~~~~~~~~~~~" & vbCrLf)
                strScript.Append(strCustomScriptHeader & vbCrLf)
            End If

            'Get Global Header and Custom Header
            strScript.Append(GetGlobalHeader())
            ' Each GetGlobal helper returns Nothing when its column is empty, and
            ' StringBuilder.Append of Nothing adds no text, so empty sections leave no title line.
            strScript.Append(GetGlobalCustomHeader())

        Else
            'Get Global Header
            strScript.Append(GetGlobalHeader())

        End If

        'Get Script Body
        strScript.Append("'~~~~~~~~~~~~~~ Script Body ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbCrLf & vbCrLf)

        'Load the criteria and their actions
        cmd = New OleDbCommand("SELECT * FROM Criteria WHERE ScriptID = ? ORDER BY Type, Flag, Data", cn)
        ' Sorting by Type, Flag and Data fixes the order in which the IF blocks appear in the
        ' output.
        cmd.Parameters.Add("@ScriptID", ScriptID)


        ' All four tables are filled into one DataSet so that the relations below can link each
        ' criterion to its action rows by CID.
        adp = New OleDbDataAdapter(cmd)
        ds = New DataSet("ScriptBuilder")
        adp.Fill(ds, "Criteria")

        ' Each child query joins to Criteria only to limit its rows to this script; the CID column
        ' it returns is the key that the relations match on.
        cmd = New OleDbCommand("SELECT * FROM Printers P JOIN Criteria C ON P.CID = C.CID WHERE C.ScriptID = ? ORDER BY LocalPrinter", cn)
        cmd.Parameters.Add("ScriptID", ScriptID)

        adp = New OleDbDataAdapter(cmd)
        adp.Fill(ds, "Printers")

        cmd = New OleDbCommand("SELECT * FROM MappedDrives M JOIN Criteria C ON M.CID = C.CID WHERE C.ScriptID = ?", cn)
        cmd.Parameters.Add("ScriptID", ScriptID)

        adp = New OleDbDataAdapter(cmd)
        adp.Fill(ds, "MappedDrives")

        cmd = New OleDbCommand("SELECT * FROM CustomScript cs JOIN Criteria C ON cs.CID = C.CID JOIN CustomFunctions cf ON cf.CodeID = cs.CodeID WHERE C.ScriptID = ?", cn)
        cmd.Parameters.Add("ScriptID", ScriptID)

        adp = New OleDbDataAdapter(cmd)
        adp.Fill(ds, "CustomScript")

        ' Passing False creates no constraints, so the relations serve only as lookups for
        ' GetChildRows.
        ds.Relations.Add("Criteria_Printers", ds.Tables("Criteria").Columns("CID"), ds.Tables("Printers").Columns("CID"), False)
        ds.Relations.Add("Criteria_MappedDrives", ds.Tables("Criteria").Columns("CID"), ds.Tables("MappedDrives").Columns("CID"), False)
        ds.Relations.Add("Criteria_CustomScript", ds.Tables("Criteria").Columns("CID"), ds.Tables("CustomScript").Columns("CID"), False)

        ' Each criterion builds its own IF block in SubHeader, and intLineCount counts the action
        ' rows written into it.
        For Each rowCriteria In ds.Tables("Criteria").Rows
            Dim intLineCount As Integer = 0
            Dim SubHeader As New StringBuilder

            ' Type 1 compares ComputerName in the way Flag selects, Type 2 tests group membership
            ' with the generated IsMember, and Type 3 compares UserName; Data is placed between
            ' Chr(34) quote characters.
            Select Case rowCriteria.Item("Type")
                Case 1 'Computer Name
                    Select Case rowCriteria.Item("Flag")
                        Case intEquals
                            SubHeader.AppendFormat("IF ComputerName = {2}{0}{2} THEN{1}", rowCriteria.Item("Data"), vbCrLf, Chr(34))

                        Case intBeginsWith
                            SubHeader.AppendFormat("IF BeginsWith(ComputerName,{2}{0}{2}) THEN{1}", rowCriteria.Item("Data"), vbCrLf, Chr(34))

                        Case intEndsWith
                            SubHeader.AppendFormat("IF EndsWith(ComputerName,{2}{0}{2}) THEN{1}", rowCriteria.Item("Data"), vbCrLf, Chr(34))

                        Case intContains
                            SubHeader.AppendFormat("IF InStr(1, ComputerName, {2}{0}{2}) THEN{1}", rowCriteria.Item("Data"), vbCrLf, Chr(34))

                    End Select

                Case 2
                    SubHeader.AppendFormat("IF IsMember({2}{0}{2}) THEN{1}", rowCriteria.Item("Data"), vbCrLf, Chr(34))

                ' GetHeader sets UserName to UCASE(objNetwork.UserName), so this equality holds
                ' only when Data is stored in upper case.
                Case 3
                    SubHeader.AppendFormat("IF UserName = {2}{0}{2} THEN{1}", rowCriteria.Item("Data"), vbCrLf, Chr(34))

            End Select


            If ScriptType = enumScriptType.PrinterScript Or ScriptType = enumScriptType.CombinedScript Then
                For Each rowPrinter In rowCriteria.GetChildRows("Criteria_Printers")

                    ' A LocalPrinter row only makes PrintServer the default printer; any other row
                    ' emits AddPrinter with DefaultPrinter as its second argument, for example
                    ' AddPrinter "\\ps1\lab", True.
                    If rowPrinter.Item("LocalPrinter") = True Then
                        SubHeader.AppendFormat("{0}objNetwork.SetDefaultPrinter {3}{1}{3}{2}", vbTab, rowPrinter.Item("PrintServer"), vbCrLf, Chr(34))
                    Else
                        SubHeader.AppendFormat("{0}AddPrinter {4}{1}{4}, {2}{3}", vbTab, rowPrinter.Item("PrintServer"), rowPrinter.Item("DefaultPrinter"), vbCrLf, Chr(34))
                    End If

                    intLineCount += 1
                Next
            End If

            If ScriptType = enumScriptType.DriveScript Or ScriptType = enumScriptType.CombinedScript Then
                For Each rowDrives In rowCriteria.GetChildRows("Criteria_MappedDrives")
                    ' IndexOf returns 0 for a path that starts with the token, so only a token
                    ' found after the first character takes this branch.
                    If rowDrives.Item("NetworkPath").ToString.ToUpper.IndexOf("%USERNAME%") > 0 Then
                        ' The path is lowercased so that the %username% search string in the
                        ' generated Replace call matches it; for example, \\srv\home\%USERNAME% on
                        ' drive H gives MapDrive "H:",Replace("\\srv\home\%username%",
                        ' "%username%", UserName).
                        SubHeader.AppendFormat("{0}MapDrive {4}{2}:{4},Replace({4}{1}{4}, {4}%username%{4}, UserName){3}", vbTab, rowDrives.Item("NetworkPath").ToString.ToLower(), rowDrives.Item("Drive"), vbCrLf, Chr(34))
                    Else
                        SubHeader.AppendFormat("{0}MapDrive {4}{2}:{4}, {4}{1}{4}{3}", vbTab, rowDrives.Item("NetworkPath"), rowDrives.Item("Drive"), vbCrLf, Chr(34))
                    End If

                    intLineCount += 1
                Next
            End If


            If ScriptType = enumScriptType.CustomScript Or ScriptType = enumScriptType.CombinedScript Then
                For Each rowCustom As DataRow In rowCriteria.GetChildRows("Criteria_CustomScript")
                    Dim strlines() As String, LineCount As Integer

                    LineCount = 0
                    ' The code is split on CR only, so every piece after the first still begins
                    ' with the LF of its CRLF pair; the Substring(1) below removes it, turning "a"
                    ' CR LF "b" into the lines a and b.
                    strlines = rowCustom.Item("Code").ToString().Split(New Char() {ControlChars.Cr})
                    For Each line As String In strlines
                        If LineCount > 0 Then
                            line = line.Substring(1)
                        End If
                        SubHeader.Append(vbTab & line & vbCrLf)
                        LineCount += 1
                    Next
                    ' The count grows by one for each custom code row, not for each line of code.
                    intLineCount += 1
                Next
            End If

            ' END IF is always added to SubHeader, but the block is kept only when at least one
            ' action row was written, so criteria that have no actions for this script type leave
            ' no empty IF in the output.
            SubHeader.Append("END IF" + vbCrLf)

            If intLineCount > 0 Then
                strScript.Append(SubHeader.ToString())
            End If

        Next

        ' Footers follow in this order: the script's own footer, then for Custom and Combined
        ' scripts the custom footer, then the global footer and the global custom footer.
        strScript.Append(vbCrLf + vbCrLf)

        'Get the user specified footer
        If strScriptFooter <> "" Then
            strScript.Append("'~~~~~~~~~~~~~~ User Script Footer ~~~~~~~~~~~~~~~~~~~~~~~" & vbCrLf)
            strScript.Append(strScriptFooter & vbCrLf)
        End If


        If ScriptType = enumScriptType.CustomScript Or ScriptType = enumScriptType.CombinedScript Then

            If StrCustomScriptFooter <> "" Then
                strScript.Append("'~~~~~~~~~~~~~~ Custom Script Footer ~~~~~~~~~~~~~~~~~~~~~" & vbCrLf)
                strScript.Append(StrCustomScriptFooter & vbCrLf)
            End If

            'Get Global Footer and Custom Footer
            strScript.Append(getGlobalFooter())
            strScript.Append(getGlobalCustomFooter() & vbCrLf)

        Else
            'Get Global Footer
            strScript.Append(getGlobalFooter())

        End If


        ' The helper functions go at the end of the file; VBScript makes Function definitions
        ' available anywhere in the script, so the IF blocks above can call them.
        strScript.Append("'~~~~~~~~~~~~~~ Built-in Functions ~~~~~~~~~~~~~~~~~~~~~~~" & vbCrLf & vbCrLf)

        'Write Built-in Functions
        strScript.Append(GetFunctions() & vbCrLf)

        'Write Ending Comments
        strScript.Append("'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbCrLf)
        strScript.Append("'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbCrLf & vbCrLf)


        ' The script is assembled before the connection is closed, because the global footer
        ' helpers above still query cn.
        ScriptText = strScript.ToString()
        cn.Close()

    End Sub

    ''' <summary>
    ''' Emits the VBScript helpers that the generated IF lines and action lines call; IsMember,
    ''' MapDrive and AddPrinter depend on the objNetwork, objFSO and UserName globals set up by
    ''' GetHeader.
    ''' </summary>
    Private Function GetFunctions() As String
        Dim strFunctions As New StringBuilder

        'Write the EndsWith Function
        strFunctions.AppendFormat("Function EndsWith(ByVal str1, ByVal str2){0}{0}", vbCrLf)
        strFunctions.AppendFormat("{0}If Len(str2) > Len(str1) Then{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}{0}EndsWith = False{1}", vbTab, vbCrLf)
        ' The length check above keeps the Mid start position at 1 or more; for example, str1
        ' PC-LAB and str2 LAB give start 6-3+1=4, and Mid returns LAB, so the result is True.
        strFunctions.AppendFormat("{0}Else{1}{0}{0}If Mid(str1, Len(str1) - Len(str2) + 1, Len(str2)) = str2 Then{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}{0}{0}EndsWith = True{1}{0}{0}Else{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}{0}{0}EndsWith = False{1}{0}{0}End If{1}{0}End If{1}{1}End Function{1}{1}", vbTab, vbCrLf)

        'Write the BeginsWith Funtion
        strFunctions.AppendFormat("Function BeginsWith(ByVal str1, ByVal str2){0}{0}", vbCrLf)
        ' Mid returns at most the available characters, so a str2 longer than str1 compares
        ' unequal and yields False.
        strFunctions.AppendFormat("{0}If Mid(str1, 1, Len(str2)) = str2 Then{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}{0}BeginsWith = True{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}Else{1}{0}{0}BeginsWith = False{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}End If{1}{1}End Function{1}{1}", vbTab, vbCrLf)

        'Write the IsMember Function
        strFunctions.AppendFormat("Function IsMember(Byval groupName){0}{0}", vbCrLf)
        strFunctions.AppendFormat("{0}DIM domain, blnIsMember{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}DIM objUser, grp{1}{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}domain = objNetwork.UserDomain{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}blnIsMember = False{1}", vbTab, vbCrLf)
        ' Binds to the WinNT user object for domain/UserName and looks through its Groups,
        ' comparing names without regard to case through LCASE.
        strFunctions.AppendFormat("{0}SET objUser = GetObject({2}WinNT://{2} & domain & {2}/{2} & UserName & {2},user{2}){1}", vbTab, vbCrLf, Chr(34))
        strFunctions.AppendFormat("{0}For Each grp In objUser.Groups{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}{0}If LCASE(grp.Name) = LCASE(groupName) Then{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}{0}{0}blnIsMember = True{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}{0}{0}Exit For{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}{0}End If{1}{0}Next{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}IsMember = blnIsMember{1}{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("End Function{0}{0}", vbCrLf)


        'Write the MapDrive Function
        strFunctions.AppendFormat("Function MapDrive(Byval Drive, Byval Path){0}{0}", vbCrLf)
        ' Maps the drive only when its letter is not already present, so running the script again
        ' does not remap drives that are in use.
        strFunctions.AppendFormat("{0}If Not objFSO.DriveExists(Drive) Then{1}", vbTab, vbCrLf, Chr(34))
        strFunctions.AppendFormat("{0}{0}objNetwork.MapNetworkDrive Drive, Path{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}End If{1}{1}End Function{1}{1}", vbTab, vbCrLf)


        'Write the AddPrinter Function
        strFunctions.AppendFormat("Function AddPrinter(Byval PrintServer, Byval Default){0}{0}", vbCrLf)
        ' Connects the printer first, then makes it the default only when the Default argument is
        ' true.
        strFunctions.AppendFormat("{0}objNetwork.AddWindowsPrinterConnection(PrintServer){1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}IF Default THEN{1}{0}{0}objNetwork.SetDefaultPrinter PrintServer{1}", vbTab, vbCrLf)
        strFunctions.AppendFormat("{0}End If{1}{1}End Function{1}", vbTab, vbCrLf)

        Return strFunctions.ToString

    End Function


    'Build the script header
    Private Function GetHeader(ByVal optionexplicit As Boolean, ByVal onerror As Boolean) As String
        ' Builds the banner comment block, the optional directives and the global objects that
        ' every later section of the script uses.
        Dim strHeader As New StringBuilder
        strHeader.Append("'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbCrLf)
        strHeader.Append("'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbCrLf)
        strHeader.Append("'~~                                                     ~~" & vbCrLf)
        strHeader.Append("'~~     Visual Basic Script                             ~~" & vbCrLf)
        strHeader.Append("'~~                                                     ~~" & vbCrLf)
        strHeader.Append("'~~     Generated By:    ScriptBuilder                  ~~" & vbCrLf)
        strHeader.Append("'~~     Version:         1.0                            ~~" & vbCrLf)
        strHeader.Append("'~~     Created By:      Jane Example                   ~~" & vbCrLf)
        strHeader.Append("'~~     Email:           developer@vendor.example       ~~" & vbCrLf)
        strHeader.Append("'~~     Email:           jane.example@college.example   ~~" & vbCrLf)
        strHeader.Append("'~~                                                     ~~" & vbCrLf)
        strHeader.Append("'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbCrLf)
        strHeader.Append("'~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbCrLf & vbCrLf & vbCrLf)
        strHeader.Append("'~~~~~~~~~~~~~~ Script Header ~~~~~~~~~~~~~~~~~~~~~~~~~~~~" & vbCrLf & vbCrLf)

        ' VBScript requires OPTION EXPLICIT to come before any other statement; the banner above
        ' is made only of comments, so it can still be emitted here.
        If optionexplicit Then
            strHeader.AppendFormat("OPTION EXPLICIT{0}", vbCrLf)
        End If

        If onerror Then
            strHeader.Append("ON ERROR RESUME NEXT" & vbCrLf)
        End If

        ' ComputerName and UserName are read once here; the criteria tests compare against these
        ' values, and UserName is stored in upper case.
        strHeader.AppendFormat("DIM objNetwork, objFSO{0}DIM ComputerName, UserName{0}", vbCrLf)
        strHeader.AppendFormat("SET objNetwork = CreateObject({1}Wscript.Network{1}){0}", vbCrLf, Chr(34))
        strHeader.AppendFormat("SET objFSO = CreateObject({1}Scripting.FileSystemObject{1}){0}", vbCrLf, Chr(34))
        strHeader.AppendFormat("ComputerName = objNetwork.ComputerName{0}", vbCrLf)
        strHeader.AppendFormat("UserName = UCASE(objNetwork.UserName){0}", vbCrLf & vbCrLf)

        Return strHeader.ToString


    End Function

    ''' <summary>
    ''' Writes to a fixed temp file and starts it through the shell, so Windows runs it with
    ''' whatever handler is registered for .vbs files; the call returns without waiting, and
    ''' ErrorDialog shows a message if the file cannot be started.
    ''' </summary>
    Public Sub RunScript()
        Dim startInfo As System.Diagnostics.ProcessStartInfo
        Dim tmpFile As String = gettmpScriptName()
        Call WriteScript(tmpFile)
        startInfo = New ProcessStartInfo()
        startInfo.UseShellExecute = True

        'Run script using registered ActiveScript
        startInfo.FileName = tmpFile
        startInfo.ErrorDialog = True
        System.Diagnostics.Process.Start(startInfo)
    End Sub

    ''' <summary>
    ''' The name is fixed, so each run overwrites the previous file; it differs from the
    ''' tmpScript.vbs file that PreviewScript uses.
    ''' </summary>
    Private Function gettmpScriptName() As String
        Return System.IO.Path.GetTempPath() & "tmpScript1.vbs"
    End Function

    ''' <summary>
    ''' Reads one column of the Global row with ID 1 over the open cn; a DBNull value becomes ""
    ''' through ToString, and the function then returns Nothing instead of a titled section.
    ''' </summary>
    Private Function GetGlobalHeader() As String
        Dim strSql, strTitleHeader, strHeader As String
        Dim cmd As OleDbCommand

        strSql = "SELECT GlobalHeader FROM Global WHERE ID = 1"
        cmd = New OleDbCommand(strSql, cn)
        strHeader = cmd.ExecuteScalar().ToString()
        strTitleHeader = "'~~~~~~~~~~~~~~ User Script Header (Global) ~~~~~~~~~~~~~~" & vbCrLf

        If strHeader <> "" Then
            Return strTitleHeader & strHeader & vbCrLf
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Works like GetGlobalHeader on the GlobalCustomHeader column and is called only for Custom
    ''' and Combined scripts.
    ''' </summary>
    Private Function GetGlobalCustomHeader() As String
        Dim strSql, strTitleHeader, strHeader As String
        Dim cmd As OleDbCommand
        strSql = "SELECT GlobalCustomHeader FROM Global WHERE ID = 1"
        cmd = New OleDbCommand(strSql, cn)

        strHeader = cmd.ExecuteScalar().ToString()
        strTitleHeader = "'~~~~~~~~~~~~~~ Custom Script Header (Global) ~~~~~~~~~~~~" & vbCrLf

        If strHeader <> "" Then
            Return strTitleHeader & strHeader & vbCrLf
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing when the footer is empty.
    ''' </summary>
    Private Function getGlobalFooter() As String
        ' Same pattern as the header helpers, reading the GlobalFooter column.
        Dim strSql, strTitleFooter, strFooter As String
        Dim cmd As OleDbCommand
        strSql = "SELECT GlobalFooter FROM Global WHERE ID = 1"
        cmd = New OleDbCommand(strSql, cn)

        strFooter = cmd.ExecuteScalar().ToString()
        strTitleFooter = "'~~~~~~~~~~~~~~ User Script Footer (Global) ~~~~~~~~~~~~~~" & vbCrLf

        If strFooter <> "" Then
            Return strTitleFooter & strFooter & vbCrLf
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Reads GlobalCustomFooter and is called only for Custom and Combined scripts, after the
    ''' global footer.
    ''' </summary>
    Private Function getGlobalCustomFooter() As String
        Dim strSql, strTitleFooter, strFooter As String
        Dim cmd As OleDbCommand
        strSql = "SELECT GlobalCustomFooter FROM Global WHERE ID = 1"
        cmd = New OleDbCommand(strSql, cn)

        strFooter = cmd.ExecuteScalar().ToString()
        strTitleFooter = "'~~~~~~~~~~~~~~ Custom Script Footer (Global) ~~~~~~~~~~~~" & vbCrLf

        If strFooter <> "" Then
            Return strTitleFooter & strFooter & vbCrLf
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Writes the script to tmpScript.vbs in the temp folder and opens it in Notepad; Wait is
    ''' False, so the application goes on without waiting for Notepad to close.
    ''' </summary>
    Public Sub PreviewScript()
        Dim tmpFile As String = System.IO.Path.GetTempPath() & "tmpScript.vbs"

        'Write Script to temp file
        Call WriteScript(tmpFile)

        'Run notepad to display file contents
        Shell("Notepad.exe """ & tmpFile & """", AppWinStyle.NormalFocus, False, -1)

    End Sub

    ''' <summary>
    ''' The StreamWriter overwrites any existing file at Path; any failure is passed back to the
    ''' caller after Finally has closed the writer.
    ''' </summary>
    Public Sub WriteScript(ByVal Path As String)
        ' An empty path writes nothing and raises no error.
        If Path = "" Then Exit Sub

        Dim ostream As StreamWriter

        Try
            ostream = New StreamWriter(Path)
            ostream.Write(ScriptText)
            ostream.Flush()
        Catch Exp As Exception
            Throw Exp
        Finally
            If Not ostream Is Nothing Then
                ostream.Close()
                ostream = Nothing
            End If
        End Try
    End Sub


End Class
