' Rewrites the value attribute of every matching add entry under configuration/appSettings in the
' running executable's .config file on disk, then saves the file. It also holds a shared
' connection string, which vbScript reads when it opens its database connection.
Imports System.Configuration
Imports System.Xml
Imports Microsoft.VisualBasic

Public Class AppSettings
    Inherits System.Configuration.AppSettingsReader

    ''' <summary>
    ''' Returns True once the appSettings section is found and the file is saved, even if no key
    ''' matched; it returns False only when the configuration or appSettings node is missing.
    ''' </summary>
    Function ChangeValue(ByVal key As String, ByVal strval As String) As Boolean
        Dim element As XmlNode
        Dim appset As XmlNode
        Dim configXml As XmlDocument

        configXml = New XmlDocument()
        ' The file is read straight from disk next to the executable, so edits are made to the XML
        ' rather than through configuration objects.
        configXml.Load(Application.ExecutablePath + ".config")

        appset = configXml.SelectSingleNode("configuration")
        If Not appset Is Nothing Then

            appset = appset.SelectSingleNode("appSettings")
            If Not appset Is Nothing Then

                ' Every add element whose key equals the argument is updated, so duplicate keys
                ' all receive the new value; comments and other element kinds are passed over.
                For Each element In appset
                    If element.Name = "add" Then
                        If element.Attributes.GetNamedItem("key").Value = key Then
                            element.Attributes.GetNamedItem("value").Value = strval
                        End If
                    End If
                Next

                configXml.Save(Application.ExecutablePath + ".config")
                ChangeValue = True
            End If

        End If
    End Function


    Public Shared ConnectionString As String
End Class
