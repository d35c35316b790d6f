Imports System.Configuration.Install
Imports System.ComponentModel
Imports System.Reflection
Imports System.IO

''' <summary>
''' RunInstaller(True) lets the setup's installer tools find this class and call its Install
''' override.
''' </summary>
<RunInstallerAttribute(True)> _
Public Class InstallDatabase
    Inherits System.Configuration.Install.Installer

#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Installer overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

    ''' <summary>
    ''' The resource name is the assembly name, a dot, then Name, so the SQL file must be embedded
    ''' under exactly that name. On failure the message is shown and the exception rethrown, so the
    ''' install step fails.
    ''' </summary>
    Private Function GetSql(ByVal Name As String) As String
        Try
            Dim objAssembly As Assembly = Assembly.GetExecutingAssembly()
            Dim reader As StreamReader
            Dim objStream As Stream = objAssembly.GetManifestResourceStream(objAssembly.GetName().Name & "." & Name)
            reader = New StreamReader(objStream)
            GetSql = reader.ReadToEnd()
            reader.Close()
        Catch ex As Exception
            MsgBox("In GetSQL: " & ex.Message)
            Throw ex
        End Try
    End Function

    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        ' Base installation runs first, then the optional database step.
        MyBase.Install(stateSaver)
        ' Only the exact value "1" creates the database; a missing parameter compares as Nothing
        ' and skips it.
        If Context.Parameters("InstallDB") = "1" Then
            InstallDB()
        End If
    End Sub

    Public Sub InstallDB()
        Dim strSchema As String
        strSchema = GetSql("DatabaseSchema.sql")
        Dim dbInstaller As New DatabaseInstaller
        dbInstaller.SchemaSQL = strSchema
        dbInstaller.EditSchema = True
        dbInstaller.ProductName = "Script Builder"
        dbInstaller.ShowDialog()
    End Sub

End Class
