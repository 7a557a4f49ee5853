Option Strict On
Option Explicit On

Imports coves
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class comunes_control_autoservicio_ascx
    Inherits coves.control_autoservicio

    Public Sub New()
        Me.AppRelativeVirtualPath = "~/comunes/control_autoservicio.ascx"
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    Private Function BuildControlLNumPosCarga() As Label
        Dim lbl As New Label()
        LNumPosCarga = lbl
        lbl.ApplyStyleSheetSkin(Me.Page)
        lbl.ID = "LNumPosCarga"
        Return lbl
    End Function

    Private Sub BuildControlTree(ByVal ctrl As comunes_control_autoservicio_ascx)
        Dim parser As IParserAccessor = DirectCast(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<table>" & vbCrLf &
            vbTab & "<tr>" & vbCrLf &
            vbTab & vbTab & "<td>" & vbCrLf &
            vbTab & vbTab & vbTab & "<table bgColor=""#c0c0c0"">" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        parser.AddParsedSubObject(BuildControlLNumPosCarga())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
            vbTab & vbTab & vbTab & "</table>" & vbCrLf &
            vbTab & vbTab & "</td>" & vbCrLf &
            vbTab & "</tr>" & vbCrLf &
            "</table>" & vbCrLf))
    End Sub

    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
    End Sub
End Class
End Namespace
