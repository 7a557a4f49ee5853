Imports System.Data.SqlClient

Public Module Identificador
    ''' <summary>
    ''' Finds the station row for IDSession, checks its Firma, then picks one identifier from the
    ''' station's identifiers. Failures return text codes: "01" for no connection, "02" for an
    ''' unknown session and "04" for a bad signature. Any other exception returns its message
    ''' followed by the query. The result is "0" when no identifier is chosen.
    ''' </summary>
    Public Function ObtenerIdentificador(ByVal SQLServer As String, ByVal IDSession As String, ByVal Idenvalidar1 As String, ByVal Idenvalidar2 As String, ByVal Tipo As Integer) As String
        'TIPO es el lugar que pide el identificador
        'Devuelve el ID de la maquina que hara la siguiente tarea
        Dim SQLquery As String = ""
        Dim BDCoves As SqlConnection = Nothing
        Dim Comando As SqlCommand
        Dim ValoresEncontrados As SqlDataReader = Nothing
        Dim i As Integer
        Dim FechaEsperar As Date
        Dim IDMaquina As String = ""
        Dim TabOfIdentificadores As Array

        Comando = New SqlClient.SqlCommand

        Try
            BDCoves = New SqlClient.SqlConnection(SQLServer)
            BDCoves.Open()
            Comando.Connection = BDCoves

        Catch ex As System.Exception
            Return "01 NO SE PUDO CONECTAR A LA BASE DE DATOS"

        End Try

        Try
            ' Ids joins the trimmed Identificador1 and Identificador2 with one space, and is split
            ' again below. Fecha is sent as text in style 21, yyyy-mm-dd hh:mi.
            SQLquery = "Set DateFormat DMY Select Ids = LTrim(RTrim(Identificador1)) + ' ' + LTrim(RTrim(Identificador2)), Fecha = Convert(Char(16), Fecha, 21), Identificador, Identificador1, Identificador2, FechaTC, Firma From TEstacionesTrabajo Where Identificador = @IDSession"
            Comando.CommandText = SQLquery
            Comando.Parameters.AddWithValue("@IDSession", IDSession)
            ValoresEncontrados = Comando.ExecuteReader()

            If ValoresEncontrados.Read() Then
                'encuentra la sesion
                FechaEsperar = ValoresEncontrados("Fecha")
                IDMaquina = ValoresEncontrados("Ids")
                Dim idr As String = ValoresEncontrados("Identificador").ToString.Trim
                Dim idr1 As String = ValoresEncontrados("Identificador1").ToString.Trim
                Dim idr2 As String = ValoresEncontrados("Identificador2").ToString.Trim
                Dim idrf As String = ValoresEncontrados("FechaTC").ToString.Trim
                Dim idrfirma As String = ValoresEncontrados("Firma").ToString.Trim

                ' Recomputes encriptarHEX over a fixed prefix plus the four trimmed column values
                ' and compares it with Firma, ignoring case. Changing any of those columns without
                ' recomputing Firma leads to code 04.
                If UCase(idrfirma) = UCase(encripta.encriptarHEX("SIGNATURE_SALT_PLACEHOLDER" & idr & idr1 & idr2 & idrf)) Then

                Else
                    BDCoves.Close()
                    Return "04 NECESITA ENTRAR A EL SISTEMA POR MEDIO DE EL PROGRAMA TERMINAL VELLARO"
                End If

            Else
                'no encontro la sesion
                BDCoves.Close()
                Return "02 NO SE ENCONTRO UNA ESTACION DADA DE ALTA CON EL ID " & IDSession
            End If
        Catch ex As Exception
            BDCoves.Close()
            Return Err.Description & SQLquery
        End Try

        BDCoves.Close()

        '   Aqui obtengo los IDs de las estaciones
        Idenvalidar1 = Trim(Idenvalidar1)
        Idenvalidar2 = Trim(Idenvalidar2)
        ' Splitting on single spaces usually gives the two identifiers, but any space inside an
        ' identifier yields more entries.
        TabOfIdentificadores = Split(IDMaquina, " ")

        ' Entries ending in "81" or "09" are never chosen here. Tipo 1 returns the first other
        ' entry equal to Idenvalidar1, or the first other entry when both validators are empty.
        ' Tipo 2 returns the first other entry that differs from Idenvalidar1, or else a non-empty
        ' Idenvalidar1. For example, with "A123 B456", Tipo 2 and Idenvalidar1 "A123", the result
        ' is "B456". Any other Tipo gives "0".
        Select Case Tipo
            Case 1
                For i = 0 To UBound(TabOfIdentificadores)
                    If Not Right(Trim(TabOfIdentificadores(i)), 2) = "81" And Not Right(Trim(TabOfIdentificadores(i)), 2) = "09" Then
                        If TabOfIdentificadores(i) = Idenvalidar1 Or (Idenvalidar1 = "" And Idenvalidar2 = "") Then
                            Return TabOfIdentificadores(i)
                        End If
                    End If
                Next
            Case 2
                For i = 0 To UBound(TabOfIdentificadores)
                    If TabOfIdentificadores(i) <> Idenvalidar1 And Not Right(Trim(TabOfIdentificadores(i)), 2) = "81" And Not Right(Trim(TabOfIdentificadores(i)), 2) = "09" Then
                        Return TabOfIdentificadores(i)
                    End If
                Next
                If Idenvalidar1 <> "" Then
                    Return Idenvalidar1
                End If
        End Select

        Return "0"

    End Function

    ''' <summary>
    ''' Returns the last entry ending in "81" or "09", so "A123 C481" gives "C481"; the result is an
    ''' empty string when no entry qualifies.
    ''' </summary>
    Public Function ObtenerAdaptador(ByVal CadenaLID As String) As String

        Dim i As Integer
        Dim CadenatoReturn As String = ""
        Dim TabOfIdentificadores As Array

        TabOfIdentificadores = Split(CadenaLID, " ")

        For i = 0 To UBound(TabOfIdentificadores)
            If Right(Trim(TabOfIdentificadores(i)), 2) = "81" Or Right(Trim(TabOfIdentificadores(i)), 2) = "09" Then
                CadenatoReturn = TabOfIdentificadores(i)
            End If
        Next

        Return CadenatoReturn

    End Function
    Public Function ObtenerCadenaLID(ByVal IP As String) As String
        ObtenerCadenaLID = 0
    End Function

End Module
