Namespace ASP
    'the application class of Global.asax: hands the licence on to the pages when the application starts
    Public Class global_asax
        Inherits HttpApplication

        Protected Sub Application_Start(sender As Object, e As EventArgs)
            Application("Application_License") = HelpersAutoprov.XLicense.Load()
        End Sub
    End Class
End Namespace
