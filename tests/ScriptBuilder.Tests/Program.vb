Imports System.Reflection

' The tests share the test server folder and AppSettings.ConnectionString.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the program as it joins its parts: its private members by name, and its own OleDb types,
''' which a test can't name beside System.Data's.
''' </summary>
Module Program
    Public Const Server As String = "Provider=SQLOLEDB;Data Source=TestServer"

    Public Function Invoke(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        For Each m As MethodInfo In target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If m.Name = name AndAlso m.GetParameters().Length = args.Length Then Return m.Invoke(target, args)
        Next
        Throw New MissingMethodException(name)
    End Function

    Public Sub Click(ByVal target As Object, ByVal name As String)
        Invoke(target, name, Nothing, EventArgs.Empty)
    End Sub

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    Private Function NewOleDb(ByVal typeName As String, ByVal ParamArray args() As Object) As Object
        Return Activator.CreateInstance(GetType(SBData).Assembly.GetType("System.Data.OleDb." & typeName), args)
    End Function

    ''' <summary>
    ''' A command on a new connection to the database that AppSettings.ConnectionString names.
    ''' </summary>
    Public Function Command(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Dim cn As Object = NewOleDb("OleDbConnection", AppSettings.ConnectionString)
        cn.Open()
        Dim cmd As Object = NewOleDb("OleDbCommand", sql, cn)
        For Each value As Object In values
            cmd.Parameters.Add("@P", value)
        Next
        Return cmd
    End Function

    Public Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Return Command(sql, values).ExecuteScalar()
    End Function

    ''' <summary>
    ''' A new ScriptBuilder database in the test server folder, made as the installer wizard makes
    ''' it, and named by AppSettings.ConnectionString as connect names it.
    ''' </summary>
    Public Sub InstallDatabase()
        If Directory.Exists("TestServer") Then Directory.Delete("TestServer", True)
        Dim wizard As New DatabaseInstaller
        wizard.txtConnectionString.Text = Server
        Click(wizard, "bttnNext1_Click")
        NewOleDb("OleDbCommand", "CREATE DATABASE [ScriptBuilder]", wizard.cn).ExecuteNonQuery()
        wizard.cboDatabase.Text = "ScriptBuilder"
        Click(wizard, "bttnNext2_Click")
        wizard.SchemaSQL = CStr(Invoke(New InstallDatabase, "GetSql", "DatabaseSchema.sql"))
        Click(wizard, "bttnFinish_Click")
        AppSettings.ConnectionString = Server & ";Initial Catalog=ScriptBuilder"
    End Sub

    Public Function AddScript(ByVal name As String) As Integer
        Command("INSERT INTO Scripts (ScriptName, OptionExplicit, OnErrorResumeNext) VALUES (?, ?, ?)", name, True, False).ExecuteNonQuery()
        Return CInt(Scalar("SELECT ScriptID FROM Scripts WHERE ScriptName = ?", name))
    End Function

    Public Function AddCustomFunction(ByVal description As String, ByVal code As String) As Guid
        Dim codeID As Guid = Guid.NewGuid()
        Command("INSERT INTO CustomFunctions (CodeID, Description, Code) VALUES (?, ?, ?)", codeID, description, code).ExecuteNonQuery()
        Return codeID
    End Function
End Module
