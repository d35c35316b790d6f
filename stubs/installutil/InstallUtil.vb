' Stand-in for installutil, the host that runs an assembly's installers. Mono's installutil gives
' the installers no Context, and Mono's InstallContext does not parse /Name=Value options. Usage:
'   installutil [/Name=Value ...] Assembly
' creates each RunInstaller(True) installer of the assembly and calls its Install with the options
' in Context.Parameters.
Imports System.Collections
Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.Reflection

Module InstallUtil
    Sub Main(ByVal args() As String)
        Dim context As New InstallContext
        For i As Integer = 0 To args.Length - 2
            Dim nameValue() As String = args(i).TrimStart("/"c, "-"c).Split(New Char() {"="c}, 2)
            context.Parameters(nameValue(0)) = If(nameValue.Length > 1, nameValue(1), "true")
        Next
        Dim asm As Assembly = Assembly.LoadFrom(args(args.Length - 1))
        For Each t As Type In asm.GetTypes()
            Dim run As RunInstallerAttribute = CType(Attribute.GetCustomAttribute(t, GetType(RunInstallerAttribute)), RunInstallerAttribute)
            If t.IsSubclassOf(GetType(Installer)) AndAlso run IsNot Nothing AndAlso run.RunInstaller Then
                Dim inst As Installer = CType(Activator.CreateInstance(t), Installer)
                inst.Context = context
                inst.Install(New Hashtable)
            End If
        Next
    End Sub
End Module
