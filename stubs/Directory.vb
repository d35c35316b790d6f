' Stand-in for the directory (Active Directory, reached through ADSI's COM monikers) that GetGroups
' asks for its groups; no directory server can be had here. GetObject answers the LDAP://rootDSE
' moniker: its defaultNamingContext is the file that the Directory setting names (relative to the
' program's folder), and a directory whose file is missing can't be contacted. The OleDb stand-in's
' ADsDSOObject provider answers the group query from that file, a group's name a line. Any other
' moniker goes to Visual Basic's GetObject.
Imports System.Configuration
Imports System.IO
Imports System.Runtime.InteropServices

Module DirectoryServices
    Public Function GetObject(ByVal PathName As String) As Object
        If PathName <> "LDAP://rootDSE" Then Return Interaction.GetObject(PathName)
        Dim name As String = ConfigurationManager.AppSettings("Directory")
        If name = "" OrElse Not File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)) Then
            Throw New COMException("The specified domain either does not exist or could not be contacted.", &H8007054B)
        End If
        Return New RootDSE(name)
    End Function
End Module

Public Class RootDSE
    Private ReadOnly NamingContext As String

    Public Sub New(ByVal NamingContext As String)
        Me.NamingContext = NamingContext
    End Sub

    Public Function [Get](ByVal Name As String) As Object
        If Name <> "defaultNamingContext" Then Throw New COMException("The directory property cannot be found in the cache.", &H8000500D)
        Return NamingContext
    End Function
End Class
