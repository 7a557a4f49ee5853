Imports Microsoft.Data.SqlClient

' The station database (the SQL Server stand-in) read and written directly, for the rows only the
' station service writes. The values are the parameters @p0, @p1, ... of the statement.
Public Class Datos
    Public Shared ReadOnly Conexion As String = "Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("COVES_SQL_PORT"), "14330") &
        ";Initial Catalog=" & If(Environment.GetEnvironmentVariable("COVES_DB"), "radec_coves") & ";User ID=coves;Password=coves;Encrypt=False"

    ' Runs the statement and returns the first column of its first row (Nothing when there is none).
    Public Shared Function Ejecutar(ByVal Sql As String, ParamArray Valores() As Object) As Object
        Using Con As New SqlConnection(Conexion), Cmd As New SqlCommand(Sql, Con)
            For i As Integer = 0 To Valores.Length - 1
                Cmd.Parameters.AddWithValue("@p" & i, Valores(i))
            Next
            Con.Open()
            Dim Valor = Cmd.ExecuteScalar()
            Return If(TypeOf Valor Is DBNull, Nothing, Valor)
        End Using
    End Function
End Class
