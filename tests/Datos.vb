Imports Microsoft.Data.SqlClient

' Rows the station service would write (sales, stock readings, receptions...), put straight into the
' database through the SQL Server stand-in, as that service does.
Public Class Datos
    Public Shared ReadOnly Conexion As String = "Server=127.0.0.1," & If(Environment.GetEnvironmentVariable("COVES_SQL_PORT"), "14330") &
        ";Database=" & If(Environment.GetEnvironmentVariable("COVES_DB"), "radec_coves") &
        ";User Id=" & If(Environment.GetEnvironmentVariable("COVES_SQL_USER"), "coves") &
        ";Password=" & If(Environment.GetEnvironmentVariable("COVES_SQL_PASSWORD"), "coves") & ";Encrypt=False"

    ' Runs Sql with @p0, @p1, ... set to Valores; returns the first column of the first row, if any.
    Public Shared Function Ejecutar(ByVal Sql As String, ParamArray Valores() As Object) As Object
        Using Conn As New SqlConnection(Conexion), Cmd As New SqlCommand(Sql, Conn)
            For i As Integer = 0 To Valores.Length - 1
                Cmd.Parameters.AddWithValue("@p" & i, If(Valores(i), DBNull.Value))
            Next
            Conn.Open()
            Return Cmd.ExecuteScalar()
        End Using
    End Function
End Class
