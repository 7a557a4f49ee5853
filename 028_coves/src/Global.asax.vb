Imports System.Configuration

' Program start: the Application keys that every page reads, taken from web.config's appSettings.
Public Class [Global]
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        For Each Clave As String In New String() {"Conexion", "PaginaError", "BD", "Servidor", "Usuario", "Password", "FolderGraficos"}
            Application(Clave) = ConfigurationManager.AppSettings(Clave)
        Next
    End Sub
End Class

Namespace Global.ASP
    ' Compile-time stand-in of the class that ASP.NET generates from Global.asax (the designer files name it).
    Public Class global_asax
        Inherits Global.coves.[Global]
    End Class
End Namespace
