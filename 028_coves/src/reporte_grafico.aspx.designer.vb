Option Strict On
Option Explicit On


Partial Public Class reporte_grafico
End Class
