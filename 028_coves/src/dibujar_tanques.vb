Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.IO
Imports System.Web

Public Module dibujar_tanques
    ''' <summary>
    ''' Draws one tank into a 400-pixel-tall bitmap with a 0 to 100,000 scale, a legend and
    ''' captions, saves it as JPEG through GuardarImagen and returns its status text. Volumes are
    ''' scaled against a fixed 100,000 full scale, not VolumenCapacidad, so tanks of different sizes
    ''' share one axis.
    ''' </summary>
    Public Function DibujaTanque(ByVal NumeroDeTanques As Integer, ByVal NombreArchivo As String, ByVal Folder As String, ByVal VolumenGasolina As Double, ByVal VolumenAgua As Double, _
                   ByVal VolumenFondaje As Double, ByVal ColorGasolina As System.Drawing.Color, _
                   ByVal VolumenCapacidad As Double, ByVal Tanque As String, ByVal Temperatura As Double, _
                   ByVal Combustible As String, ByVal Fecha As String) As String
        Dim VAlto As Double
        Dim GASOLINA As Double
        Dim AGUA As Double
        Dim DIESEL As Double
        Dim Font As Integer = 8
        ' Each value is a percentage of 100,000, computed as 100 * V / 100000. GASOLINA includes
        ' the water because the fuel bar is drawn as the combined column and water is painted over
        ' its lower part afterwards.
        VAlto = 100 * VolumenCapacidad / (100 * 1000)
        GASOLINA = 100 * (VolumenGasolina + VolumenAgua) / (100 * 1000)
        AGUA = 100 * VolumenAgua / (100 * 1000)
        DIESEL = 100 * VolumenFondaje / (100 * 1000)
        Dim MiPluma As Pen = New Pen(Color.Black)
        Dim MiBrocha As SolidBrush = New SolidBrush(Color.Black)
        MiPluma.Width = 2

        Dim alto As Integer = 400
        Dim ancho As Integer
        Dim inicioDeTanque As Integer

        ' Width and left offset shrink as NumeroDeTanques grows. Any value outside 1 to 8,
        ' including 0, falls to the narrowest layout. The Font local shadows the type name and
        ' only holds a point size.
        Select Case NumeroDeTanques
            Case 1, 2, 3, 4, 5, 6
                ancho = 170
                inicioDeTanque = 0
            Case 7
                ancho = 140
                inicioDeTanque = 7
                Font = 8
            Case 8
                ancho = 120
                inicioDeTanque = 10
                Font = 7
            Case Else
                ancho = 110
                inicioDeTanque = 12
                Font = 7
        End Select

        ' Assigning Double products to Integer rounds to even. For ancho 170 the tank is 85 wide
        ' and Centro is 42.5 rounded to 42, which is its left edge, not its middle; for ancho 110,
        ' 39.5 becomes 40. BordeInferior is 40, the top of the tank, which spans y 40 to 280 with
        ' Altotanque 240.
        Dim anchotanque As Integer = ancho * 0.5
        Dim Altotanque As Integer = alto * 0.6
        Dim Centro As Integer = ((ancho * 0.5) / 2) + inicioDeTanque
        Dim BordeInferior As Integer = alto - (alto * 0.9)

        ' valor is the number of pixels per 10,000 units, here 24. Percentages become pixel
        ' heights: a capacity of 60,000 gives 60, then 60 * 240 / 100 = 144 pixels.
        Dim valor As Double = Altotanque / 10
        VAlto = VAlto * Altotanque / 100
        GASOLINA = GASOLINA * Altotanque / 100
        AGUA = AGUA * Altotanque / 100
        DIESEL = DIESEL * Altotanque / 100
        Dim vsColor As String = "White"
        Dim ImagenCilindro As Bitmap = New Bitmap(ancho, alto)
        Dim Graficos As Graphics = Graphics.FromImage(ImagenCilindro)
        Graficos.Clear(Color.FromName(vsColor))
        Graficos.DrawRectangle(MiPluma, Centro, BordeInferior, _
                       anchotanque, Altotanque)
        'pinta el color del tanque
        MiBrocha.Color = Color.White
        Graficos.FillRectangle(MiBrocha, Centro, BordeInferior, _
                         anchotanque, Altotanque)
        'Color de la letra
        MiBrocha.Color = Color.Black
        Dim Letra As New System.Drawing.Font("Verdana", Font)
        Dim Letra7 As New System.Drawing.Font("Verdana", 7)
        Dim ren As Integer
        ' Draws eleven labels, 0 to 100,000 in steps of 10,000, one every valor pixels up from the
        ' tank bottom. Font / 2 + 4 lifts each label above its height; for ren 0 and size 8 the
        ' text sits at y 272.
        For ren = 0 To 10
            Graficos.DrawString( _
                        AjustarDerecha((ren * 10000).ToString, 5) & _
                        "-", _
                            Letra, _
                            MiBrocha, _
                            CInt(ancho * 0.01), CSng(BordeInferior + Altotanque - CInt(valor * ren) - _
                                                     (Font / 2) - 4))

        Next

        'capacidad del tanque
        MiBrocha.Color = Color.LightGray
        ' Every bar is anchored at the tank bottom (y 280) and grows upward by its height, so
        ' later fills cover earlier ones where they overlap.
        Graficos.FillRectangle(MiBrocha, Centro, (BordeInferior + Altotanque) - _
                         CInt(VAlto), anchotanque, CInt(VAlto))
        'texto de la capacidad
        Graficos.FillRectangle(MiBrocha, 1, CSng(alto * 0.75) _
                                                         , 10, 10)
        MiBrocha.Color = Color.Black
        ' Legend rows start at alto * 0.75 = 300 and step by 15 pixels: capacity at 300, fuel at
        ' 315, fondaje at 330, water at 345. Each swatch is a 10-pixel square at x 1, with its
        ' text at x 12 and 3 pixels higher.
        Graficos.DrawString("Capacidad: " & VolumenCapacidad.ToString, _
            Letra, MiBrocha, 12, (alto * 0.75) - 3)

        'Colocando Recepcion
        MiBrocha.Color = ColorGasolina
        Graficos.FillRectangle(MiBrocha, Centro, (BordeInferior + Altotanque) - _
                         CInt(GASOLINA), anchotanque, CInt(GASOLINA))
        'texto de Recepcion

        Graficos.FillRectangle(MiBrocha, 1, CSng(alto * 0.75 + 15), _
                                                         10, 10)
        MiBrocha.Color = Color.Black
        Graficos.DrawString(Combustible + ": " & VolumenGasolina.ToString, _
                                                         Letra, MiBrocha, 12, (alto * 0.75) + 15 - 3)

        ' Water is drawn only for a positive volume; otherwise its legend row stays empty.
        If VolumenAgua > 0 Then
            MiBrocha.Color = Color.FromArgb(&HA4, &HC8, &HEE)
            Graficos.FillRectangle(MiBrocha, Centro, (BordeInferior + Altotanque) - _
                             CInt(AGUA), anchotanque, CInt(AGUA))

            'texto de Agua
            Graficos.FillRectangle(MiBrocha, 1, CSng(alto * 0.75 + 45), _
                                                             10, 10)
            MiBrocha.Color = Color.Black
            Graficos.DrawString("Agua: " & VolumenAgua.ToString, _
                                                             Letra, MiBrocha, 12, (alto * 0.75) + 45 - 3)

        End If

        'Dibuja Fondaje se usa negro para gasolina Premiun
        If ColorGasolina.Name = "Black" Then
            ' Color.Name is "Black" only for the named color, not for an ARGB black, which reports
            ' a hex name. For black fuel the brush and pen switch to white so the fondaje line
            ' stays visible on the fill.
            MiBrocha.Color = Color.White
            MiPluma.Color = Color.White
        Else
            MiBrocha.Color = Color.Black
        End If
        'linea de fondaje

        Graficos.DrawLine(MiPluma, Centro, (BordeInferior + Altotanque) - _
                                                    CInt(DIESEL), Centro + anchotanque, (BordeInferior + Altotanque) - _
                                                    CInt(DIESEL))

        'texto de fondaje
        Graficos.FillRectangle(MiBrocha, 1, CSng(alto * 0.75 + 30), _
                                                         10, 10)

        ' The pen goes back to black so the fondaje swatch gets a visible outline even when it was
        ' filled white.
        MiPluma.Color = Color.Black
        Graficos.DrawRectangle(MiPluma, 1, CSng(alto * 0.75 + 30), _
                    10, 10)
        MiBrocha.Color = Color.Black
        Graficos.DrawString("Fondaje: " & VolumenFondaje.ToString, _
                                                     Letra, MiBrocha, 12, (alto * 0.75) + 30 - 3)


        'Dibuja el numero de tanque
        MiBrocha.Color = Color.Black
        ' Caption layout: tank name at the top left, temperature below it at y 20 only when
        ' nonzero, and the date near the bottom at y 388.
        Graficos.DrawString(Tanque, Letra, MiBrocha, 1, 1)
        Graficos.DrawString(Fecha, Letra, MiBrocha, 1, alto - 12)
        If Temperatura <> 0 Then
            Graficos.DrawString("(" & Temperatura.ToString & " °C)", Letra7, MiBrocha, 1, 20)
        End If

        ' Both fonts, the brush, the pen, the Graphics and the bitmap are handed over for
        ' disposal, with the Graphics listed before the bitmap it draws on.
        Return GuardarImagen(ImagenCilindro, NombreArchivo, Folder, Letra, Letra7, MiBrocha, MiPluma, Graficos, ImagenCilindro)
    End Function
    ''' <summary>
    ''' Draws a compact 85 by 240 tank with no scale, legend or captions. The tank fills the whole
    ''' bitmap, and volumes are scaled against VolumenCapacidad instead of a fixed full scale.
    ''' </summary>
    Public Function DibujaTanqueRecepciones(ByVal NombreArchivo As String, ByVal Folder As String, ByVal VolumenGasolina As Double, ByVal VolumenAgua As Double, _
           ByVal VolumenFondaje As Double, ByVal ColorGasolina As System.Drawing.Color, _
           ByVal VolumenCapacidad As Double, ByVal Tanque As String, ByVal Temperatura As Double, _
           ByVal Combustible As String, ByVal Fecha As String) As String
        Dim VAlto As Double
        Dim GASOLINA As Double
        Dim AGUA As Double
        Dim DIESEL As Double
        Dim Font As Integer = 8
        ' VAlto is 100 for any nonzero capacity, so the gray capacity fill covers the whole tank.
        ' With capacity 40,000, fuel 30,000 and water 2,000, GASOLINA is 80 percent (192 pixels)
        ' and AGUA is 5 percent (12 pixels).
        VAlto = 100 * VolumenCapacidad / VolumenCapacidad
        GASOLINA = 100 * (VolumenGasolina + VolumenAgua) / VolumenCapacidad
        AGUA = 100 * VolumenAgua / VolumenCapacidad
        DIESEL = 100 * VolumenFondaje / VolumenCapacidad
        Dim MiPluma As Pen = New Pen(Color.Black)
        Dim MiBrocha As SolidBrush = New SolidBrush(Color.Black)
        MiPluma.Width = 2

        Dim alto As Integer = 240
        Dim ancho As Integer = 85
        Dim anchotanque As Integer = ancho
        Dim Altotanque As Integer = alto
        ' Centro and BordeInferior are 0 here, so the bars are anchored at y 240, the bitmap's
        ' bottom edge.
        Dim Centro As Integer = 0
        Dim BordeInferior As Integer = 0

        Dim valor As Double = Altotanque / 10
        VAlto = VAlto * Altotanque / 100
        GASOLINA = GASOLINA * Altotanque / 100
        AGUA = AGUA * Altotanque / 100
        DIESEL = DIESEL * Altotanque / 100
        Dim vsColor As String = "White"
        Dim ImagenCilindro As Bitmap = New Bitmap(ancho, alto)
        Dim Graficos As Graphics = Graphics.FromImage(ImagenCilindro)
        Graficos.Clear(Color.FromName(vsColor))
        Graficos.DrawRectangle(MiPluma, Centro, BordeInferior, _
                       anchotanque, Altotanque)
        'pinta el color del tanque
        MiBrocha.Color = Color.White
        Graficos.FillRectangle(MiBrocha, Centro, BordeInferior, _
                         anchotanque, Altotanque)
        'capacidad del tanque
        MiBrocha.Color = Color.LightGray
        Graficos.FillRectangle(MiBrocha, Centro, (BordeInferior + Altotanque) - _
                         CInt(VAlto), anchotanque, CInt(VAlto))

        'Colocando Recepcion
        MiBrocha.Color = ColorGasolina
        Graficos.FillRectangle(MiBrocha, Centro, (BordeInferior + Altotanque) - _
                         CInt(GASOLINA), anchotanque, CInt(GASOLINA))
        If VolumenAgua > 0 Then
            MiBrocha.Color = Color.FromArgb(&HA4, &HC8, &HEE)
            Graficos.FillRectangle(MiBrocha, Centro, (BordeInferior + Altotanque) - _
                             CInt(AGUA), anchotanque, CInt(AGUA))
        End If
        'Dibuja Fondaje se usa negro para gasolina Premiun
        If ColorGasolina.Name = "Black" Then
            MiBrocha.Color = Color.White
            MiPluma.Color = Color.White
        Else
            MiBrocha.Color = Color.Black
        End If
        'linea de fondaje
        Graficos.DrawLine(MiPluma, Centro, (BordeInferior + Altotanque) - _
                                                    CInt(DIESEL), Centro + anchotanque, (BordeInferior + Altotanque) - _
                                                    CInt(DIESEL))
        MiBrocha.Color = Color.Black


        MiBrocha.Color = Color.Black
        ' No fonts were created here, so only the brush, pen, Graphics and bitmap are disposed.
        Return GuardarImagen(ImagenCilindro, NombreArchivo, Folder, MiBrocha, MiPluma, Graficos, ImagenCilindro)
    End Function
    ''' <summary>
    ''' Deletes every file under Folder and all its subfolders, leaving the folders themselves in
    ''' place. A missing folder returns "OK". On the first failure the loop stops, files already
    ''' deleted stay gone, and the error text is returned.
    ''' </summary>
    Public Function BorrarGraficos(ByVal Folder As String) As String
        Dim archivo As String
        'borrar todos los archivos de la carpeta y sus subcarpetas
        If Directory.Exists(Folder) Then

            Try
                For Each archivo In My.Computer.FileSystem.GetFiles( _
                                Folder, Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, _
                                "*.*")
                    File.Delete(archivo)
                Next
            Catch
                Return Err.Description
            End Try

        End If
        Return "OK"
    End Function
    ' Saves the picture as a JPEG in Folder, made if missing, and disposes the drawing objects
    ' whether or not the save succeeds. Returns "OK", or the error text when Folder can't be made.
    Private Function GuardarImagen(ByVal Imagen As Bitmap, ByVal NombreArchivo As String, ByVal Folder As String, ByVal ParamArray Objetos() As IDisposable) As String
        Try
            If Not Directory.Exists(Folder) Then
                Try
                    Directory.CreateDirectory(Folder)
                Catch
                    Return Err.Description
                End Try
            End If
            Imagen.Save(NombreArchivo, ImageFormat.Jpeg)
        Finally
            For Each Objeto As IDisposable In Objetos
                Objeto.Dispose()
            Next
        End Try
        Return "OK"
    End Function
    ''' <summary>
    ''' Left-pads Cadena with spaces to Tamaño characters for the right-aligned scale labels. "0"
    ''' with 5 becomes four spaces followed by "0"; "100000" is longer than 5 and is returned
    ''' unchanged.
    ''' </summary>
    Private Function AjustarDerecha(ByVal Cadena As String, ByVal Tamaño As Integer) As String
        Dim Restante As Integer
        Restante = Len(Cadena)
        If Restante < Tamaño Then
            Return Space(Tamaño - Restante) & Cadena
        Else
            Return Cadena
        End If
    End Function

End Module
