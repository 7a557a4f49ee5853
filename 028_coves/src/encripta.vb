Imports System
Imports System.Security.Cryptography
Imports System.Text

Public Module encripta
    'Funcion que encripta
    Public Function encriptar(ByVal vsValue As String) As String
        'funciones generales
        Dim moProvider As New SHA1CryptoServiceProvider()
        ' Computes the SHA-1 digest of the UTF-8 bytes of vsValue and returns it as Base64; the
        ' 20-byte hash always gives 28 characters ending in one "=".
        Dim moEncoder As New UTF8Encoding()
        Dim voCode() As Byte
        Dim voEncode() As Byte
        Dim vsEncoded As String

        'Codificando con SHA-1 hash
        voCode = moEncoder.GetBytes(vsValue)
        voEncode = moProvider.ComputeHash(voCode)
        moProvider.Clear()
        vsEncoded = Convert.ToBase64String(voEncode)
        Return vsEncoded

    End Function
    ''' <summary>
    ''' Replaces line feeds with spaces but leaves carriage returns, then appends "&amp;sql=" and
    ''' Sql as given. For example, "a", a line feed, "b" with Sql "x" gives "a b&amp;sql=x".
    ''' </summary>
    Public Function QuitarCambioDeLinea(ByVal Cadena As String, ByVal Sql As String) As String
        Dim vs As String
        vs = Replace(Cadena, Chr(10), " ") & "&sql=" & Sql
        Return vs
    End Function
    ''' <summary>
    ''' Computes the same SHA-1 digest as encriptar but returns it as 40 hexadecimal characters.
    ''' </summary>
    Public Function encriptarHEX(ByVal vsValue As String) As String
        'funciones generales
        Dim moProvider As New SHA1CryptoServiceProvider()
        Dim moEncoder As New UTF8Encoding()
        Dim voCode() As Byte
        Dim voEncode() As Byte
        Dim vsEncoded As String
        Dim index As Integer
        Dim vsReturn As String = ""

        'Codificando con SHA-1 hash
        voCode = moEncoder.GetBytes(vsValue)
        voEncode = moProvider.ComputeHash(voCode)
        moProvider.Clear()
        'convierte el resultado a hexadecimal
        For index = 0 To voEncode.Length - 1
            ' Hex gives uppercase digits with no leading zero, so PadLeft turns byte 10 into "0A"
            ' and keeps every byte at two characters.
            vsReturn &= Hex(voEncode(index)).ToString().PadLeft(2, "0"c)
        Next
        vsEncoded = vsReturn
        Return vsEncoded
    End Function
End Module
