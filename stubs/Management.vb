' Stand-in for System.Management (WMI), which Mono does not implement and which needs a Windows
' print server. Only what frmSelectPrinter calls: "Select * from Win32_Printer" on
' \\server\root\cimv2 answers from a folder named by the PrintServers setting (relative to the
' program's folder), a file a print server, a shared printer's name a line.
Imports System.Configuration
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.System.Management
    Public Class ManagementException
        Inherits Exception
    End Class

    Public Class ManagementScope
        Public ReadOnly Path As String

        Public Sub New(ByVal Path As String)
            Me.Path = Path
        End Sub
    End Class

    Public Class PropertyData
        Public Value As Object
    End Class

    Public Class ManagementObject
        Private ReadOnly Data As New Generic.Dictionary(Of String, PropertyData)(StringComparer.OrdinalIgnoreCase)

        Public ReadOnly Property Properties(ByVal Name As String) As PropertyData
            Get
                If Not Data.ContainsKey(Name) Then Data(Name) = New PropertyData
                Return Data(Name)
            End Get
        End Property
    End Class

    Public Class ManagementObjectSearcher
        Public Scope As ManagementScope

        Public Sub New(ByVal Query As String)
        End Sub

        ''' <summary>
        ''' One printer for each line of the server's file; a server with no file can't be reached.
        ''' </summary>
        Public Function [Get]() As Generic.List(Of ManagementObject)
            Dim server As String = Scope.Path.TrimStart("\"c).Split("\"c)(0)
            Dim folder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("PrintServers"))
            Dim file As String = IO.Path.Combine(folder, server)
            If server = "" OrElse Not IO.File.Exists(file) Then Throw New COMException("The RPC server is unavailable.", &H800706BA)
            Dim printers As New Generic.List(Of ManagementObject)
            For Each line As String In IO.File.ReadAllLines(file)
                If line.Trim() = "" Then Continue For
                Dim printer As New ManagementObject
                printer.Properties("ShareName").Value = line.Trim()
                printers.Add(printer)
            Next
            Return printers
        End Function
    End Class
End Namespace
