''' <summary>
''' Runs frmScriptBuilder as the main window and sends the app domain's unhandled exceptions to its
''' HandleExp.
''' </summary>
Module StartUp
    Sub Main()
        Dim f As New frmScriptBuilder
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf f.HandleExp
        Application.Run(f)
    End Sub
End Module
