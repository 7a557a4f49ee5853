' Stand-in for the COM chart component ASPChart.Chart: only the members COVES calls. It is compiled
' into coves.dll, where VB's CreateObject (Mono) finds a class by its ProgId. It draws one series as
' vertical bars (a title, one labelled bar per value in its own colour) with System.Drawing and saves
' it as a JPEG to FileName.
Imports System.Drawing
Imports System.Runtime.InteropServices

Namespace Global.ASPChart
    <ProgId("ASPChart.Chart")> Public Class Chart
        Public Class Fuente
            Public Name As String = "Arial"
            Public Size As Single = 10
            Public Bold As Boolean
        End Class

        Private Titulo As String = ""
        Private ReadOnly Valores As New System.Collections.Generic.List(Of Double)
        Private ReadOnly Etiquetas As New System.Collections.Generic.List(Of String)
        Private ReadOnly Colores As New System.Collections.Generic.List(Of Color)
        Public ChartTitleFont As New Fuente()
        Public ChartTitleFontColor As Color = Color.Black
        Public BarStyle As Integer
        Public Width As Integer = 400
        Public Height As Integer = 300
        Public FileName As String

        Public Sub ChartTitleAdd(ByVal Texto As String)
            Titulo = Texto
        End Sub

        Public Sub AddSeries(ByVal Estilo As Integer)
        End Sub

        Public Sub AddValue(ByVal Valor As Double, ByVal Etiqueta As String, ByVal Color As Color)
            Valores.Add(Valor) : Etiquetas.Add(Etiqueta) : Colores.Add(Color)
        End Sub

        Public Sub SaveChart()
            Using Imagen As New Bitmap(Width, Height), g As Graphics = Graphics.FromImage(Imagen)
                g.Clear(Color.White)
                Dim Letra As New Font(ChartTitleFont.Name, ChartTitleFont.Size, If(ChartTitleFont.Bold, FontStyle.Bold, FontStyle.Regular))
                Dim Chica As New Font(ChartTitleFont.Name, 8)
                g.DrawString(Titulo, Letra, New SolidBrush(ChartTitleFontColor), 10, 5)
                Dim Arriba As Integer = 40, Abajo As Integer = Height - 25
                Dim Maximo As Double = 0
                For Each v As Double In Valores
                    Maximo = Math.Max(Maximo, v)
                Next
                Dim Ancho As Integer = If(Valores.Count = 0, 0, (Width - 20) \ Valores.Count)
                For i As Integer = 0 To Valores.Count - 1
                    Dim Alto As Integer = If(Maximo > 0, CInt(Valores(i) / Maximo * (Abajo - Arriba)), 0)
                    g.FillRectangle(New SolidBrush(Colores(i)), 10 + i * Ancho + 5, Abajo - Alto, Ancho - 10, Alto)
                    g.DrawString(Etiquetas(i), Chica, Brushes.Black, 10 + i * Ancho + 5, Abajo + 5)
                Next
                g.DrawLine(Pens.Black, 10, Abajo, Width - 10, Abajo)
                Imagen.Save(FileName, Imaging.ImageFormat.Jpeg)
            End Using
        End Sub
    End Class
End Namespace
