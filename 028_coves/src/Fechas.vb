Option Strict Off
Imports System.Data.SqlClient

Public Module Fechas
#Region "Fechas"
    ''' <summary>
    ''' With Option Strict Off, the string is converted to a Date using the current culture, and the
    ''' result is that culture's short date; text that is not a date throws.
    ''' </summary>
    Public Function SoloFecha(ByVal FechaAConvertir As String) As String
        SoloFecha = FormatDateTime(FechaAConvertir, vbShortDate)
        Return SoloFecha
    End Function
    Public Function FechaHora(ByVal FechaAConvertir As String) As String
        FechaHora = FormatDateTime(FechaAConvertir, vbShortDate) + " " + FormatDateTime(FechaAConvertir, vbShortTime)
        Return FechaHora
    End Function
    Public Function FechaHoraMinutosSegundos(ByVal FechaAConvertir As String) As String
        ' Seconds are appended without padding, so 14:07 with 5 seconds gives "14:07:5".
        FechaHoraMinutosSegundos = FormatDateTime(FechaAConvertir, vbShortDate) + " " + FormatDateTime(FechaAConvertir, vbShortTime) + ":" + Second(FechaAConvertir).ToString
        Return FechaHoraMinutosSegundos
    End Function
    ''' <summary>
    ''' Removes the colons and pads a three-character result to four, so "9:30" gives "0930";
    ''' results of any other length are returned as they are.
    ''' </summary>
    Public Function Hora4(ByVal Hora5 As String) As String
        Dim Temporal As String
        Temporal = Replace(Hora5, ":", "")
        If Len(Temporal) = 3 Then
            Temporal = "0" + Temporal
        End If
        Hora4 = Temporal
        Return Hora4
    End Function
    ''' <summary>
    ''' Reverses Hora4: "930" gives "9:30" and "0930" gives "09:30"; any other length takes the
    ''' first two and last two characters.
    ''' </summary>
    Public Function Hora5(ByVal Hora4 As String) As String
        If Len(Hora4) = 3 Then
            Hora5 = Left(Hora4, 1) + ":" + Right(Hora4, 2)
        Else
            Hora5 = Left(Hora4, 2) + ":" + Right(Hora4, 2)
        End If
        Return Hora5
    End Function
    Public Function Ano(ByVal Fecha As Date) As String
        Ano = Year(Fecha)
        If Len(Ano) = 1 Then
            Ano = "0" + Ano
        End If
        Return Ano
    End Function
    ''' <summary>
    ''' Pads to two digits, so March gives "03"; Dia, Horas, Minutos and Segundos follow the same
    ''' rule.
    ''' </summary>
    Public Function Mes(ByVal Fecha As Date) As String
        Mes = Month(Fecha)
        If Len(Mes) = 1 Then
            Mes = "0" + Mes
        End If
        Return Mes
    End Function
    Public Function Dia(ByVal Fecha As Date) As String
        Dia = Day(Fecha)
        If Len(Dia) = 1 Then
            Dia = "0" + Dia
        End If
        Return Dia
    End Function
    Public Function Horas(ByVal Fecha As Date) As String
        Horas = Hour(Fecha)
        If Len(Horas) = 1 Then
            Horas = "0" + Horas
        End If
        Return Horas
    End Function
    Public Function Minutos(ByVal Fecha As Date) As String
        Minutos = Minute(Fecha)
        If Len(Minutos) = 1 Then
            Minutos = "0" + Minutos
        End If
        Return Minutos
    End Function
    Public Function Segundos(ByVal Fecha As Date) As String
        Segundos = Second(Fecha)
        If Len(Segundos) = 1 Then
            Segundos = "0" + Segundos
        End If
        Return Segundos
    End Function
    ''' <summary>
    ''' Builds a yyyyMMdd.HHmmss stamp, with each part padded to two digits by the helpers above.
    ''' </summary>
    Public Function FechaGeneracion() As String
        FechaGeneracion = Year(Now()).ToString + Mes(Now()).ToString + Dia(Now()).ToString + "." + Horas(Now()) + Minutos(Now()) + Segundos(Now())
        Return FechaGeneracion
    End Function
    Public Function FechaDentro() As String
        ' Builds yyyy-MM-dd HH:mm:ss.ff; milliseconds are formatted to three digits and the first
        ' two are kept, so 7 ms gives "00" and 456 ms gives "45".
        FechaDentro = Year(Now()).ToString + "-" + Mes(Now()).ToString + "-" + Dia(Now()).ToString + " " + Horas(Now()) + ":" + Minutos(Now()) + ":" + Segundos(Now()) + "." + Left(System.DateTime.Now.Millisecond.ToString("000"), 2)
        Return FechaDentro
    End Function
    ''' <summary>
    ''' Pads Numero on the left with zeros up to Tamaño characters, so "42" with "5" gives "00042";
    ''' Tamaño is compared as a number under Option Strict Off. Numero is returned unchanged when it
    ''' is already that long or longer.
    ''' </summary>
    Public Function PonerCerosIzquierda(ByVal Numero As String, ByVal Tamaño As String) As String

        Dim RT As String
        Dim Letras As Integer

        If Len(Numero) < Tamaño Then
            Letras = Tamaño - Len(Numero)
            RT = Space(Letras) + Numero
            ' Replace turns every space into a zero, including any spaces that were inside Numero.
            RT = Replace(RT, " ", "0")
        Else
            RT = Numero
        End If


        PonerCerosIzquierda = RT

    End Function
#End Region
End Module
