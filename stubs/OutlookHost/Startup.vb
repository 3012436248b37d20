' Stand-in for Outlook starting with the add-in: it opens the stand-in object model on the folder named
' on the command line (each of its subfolders a store), connects PririLin.Connect as Outlook connects an
' add-in at start, and runs until the add-in's form is closed.
Module Startup
    Sub Main(ByVal args As String())
        Dim addin As New PririLin.Connect
        addin.OnConnection(New Microsoft.Office.Interop.Outlook.Application(args(0)), Extensibility.ext_ConnectMode.ext_cm_Startup, Nothing, Nothing)
        addin.OnStartupComplete(Nothing)
        System.Windows.Forms.Application.Run(System.Windows.Forms.Application.OpenForms(0))
    End Sub
End Module
