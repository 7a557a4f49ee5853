Partial Public Class reporte_grafico
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'NOTA: el Diseñador de Web Forms requiere el siguiente método
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Chart As Object = CreateObject("ASPChart.Chart")
        Chart.ChartTitleAdd("Russian Cities")

        ' Set font
        Chart.ChartTitleFont.Name = "Arial"
        Chart.ChartTitleFont.Size = 12
        Chart.ChartTitleFont.Bold = True

        ' Set font color
        Chart.ChartTitleFontColor = System.Drawing.Color.Black

        ' Add the new series
        Chart.AddSeries(1)
        ' Add values for chart
        Chart.AddValue(9.5, "Moscow", System.Drawing.Color.Blue)
        Chart.AddValue(0.5, "Chita", System.Drawing.Color.Red)
        Chart.AddValue(0.8, "Tver", System.Drawing.Color.Green)
        Chart.AddValue(1.2, "Rostov-na-Donu", System.Drawing.Color.Yellow)
        ' Set bar style
        Chart.BarStyle = 1

        ' set dimesions
        Chart.Height = 300
        Chart.Width = 500

        Chart.FileName = Server.MapPath(Application("FolderGraficos") + "aaa.jpg")

        ' save to disk - requires FileName to be set
        Chart.SaveChart()

        ' write HTML back to browser
        Response.Write("<html><title>Testing Graph</title>")
        Response.Write("<body bgcolor=white>")
        Response.Write("<img src='/covesR/temporales/graficos/aaa.jpg'>")
        Response.Write("</body></html>")

        Chart = Nothing
    End Sub

End Class
