' Reads ExistenciasTanques.txt from a folder mapped to a server path and returns all its lines
' joined into one string, each line preceded by "<br />". A SQL connection is opened from the
' given connection string before reading and is closed before returning. If the connection cannot
' be opened, the function returns "0" and reads nothing. A read failure returns -1, which becomes
' the string "-1".
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Web.HttpServerUtility
Imports System.Web

Public Module transfiere_coves


    Public Function TransferirExistenciasTanques(ByVal Folder As String, ByVal StrConexionSql As String, ByVal NumEs As Integer, ByVal Serve As System.Web.HttpServerUtility) As String

        Dim linea() As String
        Dim Cadena As String

        Dim objComando As SqlCommand = New SqlCommand()
        Dim sqlConexion As SqlConnection

        Dim lector As System.IO.StreamReader

        Dim resp As String = ""

        Dim BaseDatos As String = StrConexionSql
        ' The reader is opened before the connection, so every exit path after this point closes
        ' the reader.
        lector = System.IO.File.OpenText(Serve.MapPath(Folder) & "\ExistenciasTanques.txt")

        Cadena = ""

        Try
            sqlConexion = New SqlConnection(BaseDatos)
            sqlConexion.Open()
            objComando.Connection = sqlConexion

        Catch
            lector.Close()
            Return "0"
        End Try

        lector.BaseStream.Seek(0, IO.SeekOrigin.Begin)

        While lector.Peek() > -1
            Try

                Cadena = Cadena + "<br />" + lector.ReadLine()

                linea = Split(Cadena, ",")


            Catch
                lector.Close()
                objComando.Dispose()
                sqlConexion.Close()
                Return -1
            End Try
        End While


        lector.Close()
        objComando.Dispose()
        sqlConexion.Close()
        Return Cadena

    End Function


End Module
