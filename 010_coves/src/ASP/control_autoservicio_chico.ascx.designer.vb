Option Strict On
Option Explicit On

Imports coves
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class comunes_control_autoservicio_chico_ascx
    Inherits coves.control_autoservicio_chico

    Public Sub New()
        Me.AppRelativeVirtualPath = "~/comunes/control_autoservicio_chico.ascx"
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    Private Function BuildControlImagePosCarga() As Image
        Dim img As New Image()
        ImagePosCarga = img
        img.ApplyStyleSheetSkin(Me.Page)
        img.ID = "ImagePosCarga"
        img.ImageUrl = "/covesR/design/imgautoservicio/PC1-15.jpg"
        Return img
    End Function

    Private Function BuildControlLMonto() As Label
        Dim lbl As New Label()
        LMonto = lbl
        lbl.ApplyStyleSheetSkin(Me.Page)
        lbl.ID = "LMonto"
        DirectCast(lbl, IParserAccessor).AddParsedSubObject(New LiteralControl("$100.00"))
        Return lbl
    End Function

    Private Function BuildControlLVolumen() As Label
        Dim lbl As New Label()
        LVolumen = lbl
        lbl.ApplyStyleSheetSkin(Me.Page)
        lbl.ID = "LVolumen"
        DirectCast(lbl, IParserAccessor).AddParsedSubObject(New LiteralControl("7.80"))
        Return lbl
    End Function

    Private Function BuildControlLPrepago() As Label
        Dim lbl As New Label()
        LPrepago = lbl
        lbl.ApplyStyleSheetSkin(Me.Page)
        lbl.ID = "LPrepago"
        DirectCast(lbl, IParserAccessor).AddParsedSubObject(New LiteralControl("$250.00"))
        Return lbl
    End Function

    Private Function BuildControlLSiglas() As Label
        Dim lbl As New Label()
        LSiglas = lbl
        lbl.ApplyStyleSheetSkin(Me.Page)
        lbl.ID = "LSiglas"
        DirectCast(lbl, IParserAccessor).AddParsedSubObject(New LiteralControl("ABCDE"))
        Return lbl
    End Function

    Private Function BuildControlLNoAut() As Label
        Dim lbl As New Label()
        LNoAut = lbl
        lbl.ApplyStyleSheetSkin(Me.Page)
        lbl.ID = "LNoAut"
        lbl.Visible = False
        Return lbl
    End Function

    Private Sub BuildControlTree(ByVal ctrl As comunes_control_autoservicio_chico_ascx)
        Dim parser As IParserAccessor = DirectCast(ctrl, IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<table border=""1"" cellpadding=""0"" cellspacing=""0"">" & vbCrLf &
            vbTab & "<tr>" & vbCrLf &
            vbTab & vbTab & "<td><table>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        parser.AddParsedSubObject(BuildControlImagePosCarga())
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""right""><FONT size=""1"" face=""Verdana"">"))
        parser.AddParsedSubObject(BuildControlLMonto())
        parser.AddParsedSubObject(New LiteralControl("</FONT></td>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""right""><FONT size=""1"" face=""Verdana"">"))
        parser.AddParsedSubObject(BuildControlLVolumen())
        parser.AddParsedSubObject(New LiteralControl("</FONT></td>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""right""><FONT color=""LimeGreen"" size=""1"" face=""Verdana""><b>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        parser.AddParsedSubObject(BuildControlLPrepago())
        parser.AddParsedSubObject(New LiteralControl("</b></FONT></td>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle""><FONT color=""LimeGreen"" size=""1"" face=""Verdana""><b>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        parser.AddParsedSubObject(BuildControlLSiglas())
        parser.AddParsedSubObject(New LiteralControl("</b></FONT></td>" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf &
            vbTab & vbTab & vbTab & "</table>" & vbCrLf &
            vbTab & vbTab & "</td>" & vbCrLf &
            vbTab & "</tr>" & vbCrLf &
            "</table>" & vbCrLf))
        parser.AddParsedSubObject(BuildControlLNoAut())
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
    End Sub
End Class
End Namespace
