Imports System.Web.UI

' Handler factory for *.aspx: a page class compiled into bin (ASP.<folder>_<page>_aspx) runs
' synchronously through ProcessRequest; any other page goes to the ordinary page compiler.
Public Class PaginasCompiladas
    Implements IHttpHandlerFactory

    ''' <summary>
    ''' Assemblies are searched in this order, and the first one holding the page class wins.
    ''' </summary>
    Private Shared ReadOnly Ensamblados As String() = New String() {"coves", "App", "ASP"}

    ''' <summary>
    ''' The wrapper implements only IHttpHandler and IRequiresSessionState. The runtime therefore
    ''' loads session state and calls ProcessRequest directly.
    ''' </summary>
    Private Class PaginaSincrona
        Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState
        Public Pagina As IHttpHandler
        Public ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
            Get
                Return False
            End Get
        End Property
        Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
            Pagina.ProcessRequest(context)
        End Sub
    End Class

    Public Function GetHandler(ByVal context As HttpContext, ByVal requestType As String, ByVal url As String, ByVal pathTranslated As String) As IHttpHandler Implements IHttpHandlerFactory.GetHandler
        ' Under an application rooted at /covesR, "/covesR/tanques/existencias/existencia.aspx"
        ' becomes "tanques/existencias/existencia.aspx" and then
        ' "ASP.tanques_existencias_existencia_aspx".
        Dim Ruta As String = VirtualPathUtility.ToAppRelative(context.Request.FilePath).Substring(2).ToLowerInvariant()
        Dim Nombre As String = "ASP." & System.Text.RegularExpressions.Regex.Replace(Ruta, "[^a-z0-9]", "_")
        For Each Ensamblado As String In Ensamblados
            ' Passing False and True returns Nothing instead of throwing, and matches the name
            ' without regard to case.
            Dim Tipo As Type = Type.GetType(Nombre & ", " & Ensamblado, False, True)
            If Tipo IsNot Nothing Then
                Dim Sincrona As New PaginaSincrona
                ' A new page instance is made for each request, which is why IsReusable is False.
                Sincrona.Pagina = CType(Activator.CreateInstance(Tipo), IHttpHandler)
                Return Sincrona
            End If
        Next
        Return PageParser.GetCompiledPageInstance(url, pathTranslated, context)
    End Function

    Public Sub ReleaseHandler(ByVal handler As IHttpHandler) Implements IHttpHandlerFactory.ReleaseHandler
    End Sub
End Class
