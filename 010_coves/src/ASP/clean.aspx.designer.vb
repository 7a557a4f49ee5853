Option Strict On
Option Explicit On

Imports coves
Imports System.Web.UI

Namespace Global.ASP
Public Class comunes_clean_aspx
    Inherits coves.clean

    Public Sub New()
        Me.AppRelativeVirtualPath = "~/comunes/clean.aspx"
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    Private Function BuildControlLiteral1() As LiteralControl
        Return New LiteralControl(vbCrLf & "<html>" & vbCrLf &
            vbTab & "<head>" & vbCrLf &
            vbTab & vbTab & "<TITLE>Session Cleanup</TITLE>" & vbCrLf &
            vbTab & vbTab & "<SCRIPT>" & vbCrLf &
            vbTab & vbTab & vbTab & "function CallClose()" & vbCrLf &
            vbTab & vbTab & vbTab & "{" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "window.close();" & vbCrLf &
            vbTab & vbTab & vbTab & "}" & vbCrLf &
            vbTab & vbTab & "</SCRIPT>" & vbCrLf &
            vbTab & "</head>" & vbCrLf &
            vbTab & "<BODY Onload=""CallClose();"">" & vbCrLf &
            vbTab & "</BODY>" & vbCrLf &
            "</html>" & vbCrLf)
    End Function

    Private Sub BuildControlTree(ByVal ctrl As comunes_clean_aspx)
        InitializeCulture()
        Dim literal1 As LiteralControl = BuildControlLiteral1()
        Dim parser As IParserAccessor = DirectCast(ctrl, IParserAccessor)
        parser.AddParsedSubObject(literal1)
    End Sub

    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
        Request.ValidateInput()
    End Sub

    Public Overrides Function GetTypeHashCode() As Integer
        Return 1236230536
    End Function
End Class
End Namespace
