Option Strict Off
Option Explicit On


Partial Public Class tanque
End Class
