Imports System.Diagnostics

Partial Class suceso
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs the designer's InitializeComponent, which is empty here, while the page initializes.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region
    
    ''' <summary>
    ''' Only the first request reads the query string; later postbacks come from the arrow buttons,
    ''' which read the current ID back from LSucesoID.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Page.IsPostBack = False Then
            ' The IDSuceso query value is shown as text and then passed to BuscaSuceso, which
            ' takes it as an Integer.
            LSucesoID.Text = Request.Item("IDSuceso")
            BuscaSuceso(LSucesoID.Text)

        End If

    End Sub

    ''' <summary>
    ''' Finds the entry whose Index equals IDSuceso in the Application or Security log, chosen by
    ''' the TipoSuceso query value "1" or "2". It fills the detail labels and returns True when the
    ''' entry is found. For zero or negative IDs nothing is searched, and the function returns its
    ''' default False.
    ''' </summary>
    Protected Function BuscaSuceso(ByVal IDSuceso As Integer) As Boolean
        ' GUARDA EL LOG DE EVENTOS DEL EQUIPO EN LA VARIABLE AL
        If IDSuceso > 0 Then
            Dim AL() As System.Diagnostics.EventLog = System.Diagnostics.EventLog.GetEventLogs()
            Dim Tipo1 As String
            Dim Tipo2 As String
            Dim i As Integer
            Dim j As Integer
            Select Case Request.Item("TipoSuceso")
                Case "1"
                    ' Both the Spanish display name and the English one are kept so the log
                    ' matches whichever name the machine shows.
                    Tipo2 = "Aplicación"
                    Tipo1 = "Application"
                Case "2"
                    Tipo2 = "Seguridad"
                    Tipo1 = "Security"
            End Select

            Try
            For i = 0 To AL.Length - 1
                If AL(i).LogDisplayName = Tipo2 Or AL(i).LogDisplayName = Tipo1 Then
                    ' Entries are scanned from the newest backwards, and the first one whose Index
                    ' equals IDSuceso is shown.
                    For j = AL(i).Entries.Count - 1 To 0 Step -1
                        If AL(i).Entries(j).Index.ToString = IDSuceso.ToString Then
                            ' The type text may be in English or Spanish, so both spellings pick
                            ' the same icon, and any other type gets no image.
                            Select Case AL(i).Entries(j).EntryType.ToString
                                Case "Error"
                                    Imagen.ImageUrl = "/covesR/design/Error.gif"
                                Case "Information", "Información"
                                    Imagen.ImageUrl = "/covesR/design/Informacion.gif"
                                Case "Warning", "Advertencia"
                                    Imagen.ImageUrl = "/covesR/design/Advertencia.gif"
                                Case Else
                                    Imagen.ImageUrl = ""
                            End Select
                            LTipo.Text = AL(i).Entries(j).EntryType.ToString
                            LFecha.Text = AL(i).Entries(j).TimeGenerated.ToShortDateString
                            LHora.Text = AL(i).Entries(j).TimeGenerated.ToShortTimeString
                            LOrigen.Text = AL(i).Entries(j).Source.ToString
                            LCategoria.Text = AL(i).Entries(j).Category.ToString
                            LIDSuceso.Text = AL(i).Entries(j).EventID.ToString
                            ' If reading the user name throws, the label shows a fallback text and
                            ' the page still loads.
                            Try
                                LUsuario.Text = AL(i).Entries(j).UserName
                            Catch
                                LUsuario.Text = "No Disponible"
                            End Try
                            LEquipo.Text = AL(i).Entries(j).MachineName.ToString
                            CMensaje.Text = AL(i).Entries(j).Message
                            Return True
                        End If
                    Next
                End If
            Next
            Return False
            Finally
                ' Every log returned by GetEventLogs is disposed, whether a match returned True or
                ' the scan ended with False.
                For Each L As System.Diagnostics.EventLog In AL
                    L.Dispose()
                Next
            End Try
        End If
    End Function

    Private Sub BtnArriba_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnArriba.Click
        ' Asks for the next Index, so 57 becomes 58. The stored ID moves only when that entry
        ' exists, so a miss keeps the page on entry 57 and shows an alert.
        If BuscaSuceso(CInt(LSucesoID.Text) + 1) = True Then
            LSucesoID.Text = (CInt(LSucesoID.Text) + 1).ToString
        Else
            Mensaje.alert("No se encontro el Suceso Siguiente")
        End If
    End Sub

    Private Sub BtnAbajo_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnAbajo.Click
        ' Works like the forward button but steps back one Index.
        If BuscaSuceso(CInt(LSucesoID.Text) - 1) = True Then
            LSucesoID.Text = (CInt(LSucesoID.Text) - 1).ToString
        Else
            Mensaje.alert("No se encontro el Suceso Anterior")
        End If
    End Sub

End Class
