' Appends lines to a daily log file under Folder, nested by a numbered segment and the current
' year, month and day. EscribirEnBitacoraX gets the path from ArchivoHoy, has CrearCarpetar create
' any missing folder levels, then writes. Outcomes come back as status strings, with "OK" meaning
' success.
Imports Microsoft.VisualBasic
Imports System.IO


Public Module Bitacora
    ''' <summary>
    ''' Returns an error message and writes nothing when folder creation does not report "OK";
    ''' otherwise Cadena is written verbatim as one line.
    ''' </summary>
    Public Function EscribirEnBitacoraX(ByVal Cadena As String, ByVal NumEs As Integer, ByVal Folder As String) As String
        Dim resp As String
        Dim bitac As String

        bitac = ArchivoHoy(NumEs, Folder)

        ' The folders must exist first, because File.CreateText and StreamWriter throw when the
        ' target directory is missing.
        If CrearCarpetar(NumEs, Folder) <> "OK" Then
            Return "Error a el Generar Carpetas para Bitacora"
        End If

        ' A new file gets the header row before its first line, so each daily file holds the
        ' header once.
        If Not File.Exists(bitac) Then
            Using w As StreamWriter = File.CreateText(bitac)
                w.WriteLine("Fecha, Accion, Usuario")
                w.WriteLine(Cadena)
            End Using
        Else
            ' The True argument opens the file in append mode, which keeps the earlier lines.
            Using w As StreamWriter = New StreamWriter(bitac, True)
                w.WriteLine(Cadena)
            End Using
        End If

        Return "OK"
    End Function

    Private Function ArchivoHoy(ByVal NumEs As Integer, ByVal Folder As String) As String

        Dim path As String
        ' Folder is joined without a separator, so it must already end with one; the file name is
        ' "BitCoves" followed by the Ano, Mes and Dia values, with no extension.
        path = Folder & PonerCerosIzquierda(NumEs.ToString, 4) & "\" & Year(Now).ToString & "\" & Mes(Now) & "\" & Dia(Now) & "\" & "BitCoves" & Ano(Now).ToString & Mes(Now).ToString & Dia(Now).ToString
        Return path
    End Function

    ''' <summary>
    ''' Checks the folder levels from outermost to innermost and creates each missing one; the first
    ''' failure returns a message naming that path.
    ''' </summary>
    Private Function CrearCarpetar(ByVal NumEs As Integer, ByVal Folder As String) As String

        Try
            If Not System.IO.Directory.Exists(Folder & NumEs.ToString) Then
                Try
                    System.IO.Directory.CreateDirectory(Folder & PonerCerosIzquierda(NumEs.ToString, 4))
                Catch
                    Return "Error al Generar la Carpeta: " & Folder & NumEs.ToString
                End Try
            End If

            If Not System.IO.Directory.Exists(Folder & PonerCerosIzquierda(NumEs.ToString, 4) & "\" & Year(Now).ToString) Then
                Try
                    System.IO.Directory.CreateDirectory(Folder & PonerCerosIzquierda(NumEs.ToString, 4) & "\" & Year(Now).ToString)
                Catch
                    Return "Error al Generar la Carpeta: " & Folder & PonerCerosIzquierda(NumEs.ToString, 4) & "\" & Year(Now).ToString
                End Try
            End If

            If Not System.IO.Directory.Exists(Folder & PonerCerosIzquierda(NumEs.ToString, 4) & "\" & Year(Now).ToString & "\" & Mes(Now)) Then
                Try
                    System.IO.Directory.CreateDirectory(Folder & PonerCerosIzquierda(NumEs.ToString, 4) & "\" & Year(Now).ToString & "\" & Mes(Now))
                Catch
                    Return "Error al Generar la Carpeta: " & Folder & PonerCerosIzquierda(NumEs.ToString, 4) & "\" & Year(Now).ToString & "\" & Mes(Now)
                End Try
            End If

            If Not System.IO.Directory.Exists(Folder & PonerCerosIzquierda(NumEs.ToString, 4) & "\" & Year(Now).ToString & "\" & Mes(Now) & "\" & Dia(Now)) Then
                Try
                    System.IO.Directory.CreateDirectory(Folder & PonerCerosIzquierda(NumEs.ToString, 4) & "\" & Year(Now).ToString & "\" & Mes(Now) & "\" & Dia(Now))
                Catch
                    Return "Error al Generar la Carpeta: " & Folder & PonerCerosIzquierda(NumEs.ToString, 4) & "\" & Year(Now).ToString & "\" & Mes(Now) & "\" & Dia(Now)
                End Try
            End If

        Catch

            Return "No se pudieron Generar las Carpetas"
        End Try

        Return "OK"

    End Function


End Module
