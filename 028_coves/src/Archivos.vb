Imports System.IO
Imports System.Text
Public Module Archivos
    'Escribe en un archivo la cadena de texto pasada a la función
    'cuando el archivo no existe, lo crea y escribe la cadena, cuando el archivo existe escribe la cadena valor
    ' estructura de la funcion:NombreArchivo=el nombre del archivo, cadena= el texto.
    Public Function EscribirEnArchivo(ByVal NombreArchivo As String, ByVal Cadena As String, ByVal ArchivoNuevo As Boolean) As String
        Dim fs As FileStream = Nothing
        Try
            If ArchivoNuevo = True Then
                fs = File.Open(NombreArchivo, FileMode.CreateNew)
                Dim info As Byte() = New UTF8Encoding(True).GetBytes(Fechas.FechaHora(Now) & " " & Cadena & vbCrLf)
                fs.Write(info, 0, info.Length)
                fs.Close()
            Else
                'si el archivo existe
                fs = File.Open(NombreArchivo, FileMode.Append)
                Dim info As Byte() = New UTF8Encoding(True).GetBytes(Fechas.FechaHora(Now) & " " & Cadena & vbCrLf)
                fs.Write(info, 0, info.Length)
                fs.Close()
            End If
        Catch
            Return Err.Description
        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try
        Return "OK"
    End Function
End Module
