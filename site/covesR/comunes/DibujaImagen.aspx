<%@ Page Language="vb" AutoEventWireup="true" %>
<%@ Import Namespace="System.Drawing" %>
<%@ Import Namespace="System.Collections.Generic" %>
<script runat="server">
    ' Draws the bar chart a coves.Imagen control describes in its ImageUrl: background and bar colours
    ' (known colour names), Ancho x Alto pixels, bar width and gap, header (Encabezado) and footer (Pie)
    ' text, the values joined by "_", and each value over its bar when mostrarValores is True. Answers a PNG.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Dim Ancho As Integer = CInt(Val(Request("Ancho"))), Alto As Integer = CInt(Val(Request("Alto")))
        Dim AnchoBarras As Integer = CInt(Val(Request("AnchoBarras"))), Separacion As Integer = CInt(Val(Request("SeparacionEntreBarras")))
        Dim Valores As New List(Of Integer)
        For Each v As String In Split(Request("valores") & "", "_")
            If IsNumeric(v) Then Valores.Add(CInt(v))
        Next
        Dim Maximo As Integer = 1
        For Each v As Integer In Valores
            Maximo = Math.Max(Maximo, v)
        Next
        Using Imagen As New Bitmap(Math.Max(Ancho, 1), Math.Max(Alto, 1)), g As Graphics = Graphics.FromImage(Imagen), Letra As New Font("Verdana", 8)
            g.Clear(Color.FromName(Request("ColorFondo")))
            Dim Barras As New SolidBrush(Color.FromName(Request("ColorGraficas")))
            g.DrawString(Request("Encabezado"), Letra, Brushes.Black, 2, 2)
            g.DrawString(Request("Pie"), Letra, Brushes.Black, 2, Alto - 16)
            Dim Arriba As Integer = 32, Abajo As Integer = Alto - 20
            For i As Integer = 0 To Valores.Count - 1
                Dim x As Integer = Separacion + i * (AnchoBarras + Separacion)
                Dim h As Integer = CInt(Valores(i) / Maximo * (Abajo - Arriba))
                g.FillRectangle(Barras, x, Abajo - h, AnchoBarras, h)
                If Request("mostrarValores") = "True" Then g.DrawString(Valores(i).ToString(), Letra, Brushes.Black, x, Abajo - h - 14)
            Next
            Dim Salida As New IO.MemoryStream()
            Imagen.Save(Salida, Imaging.ImageFormat.Png)
            Response.Clear()
            Response.ContentType = "image/png"
            Response.BinaryWrite(Salida.ToArray())
            Response.End()
        End Using
    End Sub
</script>
