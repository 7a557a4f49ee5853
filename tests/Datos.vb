Imports Microsoft.Data.SqlClient

' Direct access to the database behind the site (the SQL Server stand-in), for rows that no page of the
' site writes. Values go in as parameters @p0, @p1, ...
Public Class Datos
    Public Shared ReadOnly Conexion As String = "Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("COVES_SQL_PORT"), "14330") &
        ";Initial Catalog=" & If(Environment.GetEnvironmentVariable("COVES_DB"), "radec_coves") & ";User ID=coves;Password=coves;Encrypt=False"

    Public Shared Sub Ejecutar(ByVal Sql As String, ByVal ParamArray Valores() As Object)
        Using Conn As New SqlConnection(Conexion), Cmd As New SqlCommand(Sql, Conn)
            For i As Integer = 0 To Valores.Length - 1
                Cmd.Parameters.AddWithValue("@p" & i, Valores(i))
            Next
            Conn.Open()
            Cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
