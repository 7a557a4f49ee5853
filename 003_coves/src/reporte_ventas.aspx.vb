' A Web Forms page where a signed-in user picks a dispenser report type, a date and hour range and
' loading positions, then opens the report page in a popup window. Page_Load can log the user in
' from request fields and checks permission 57. On first load it fills in the station data,
' cut-off hour, position lists and default dates, and trims the report list by permissions 93, 95,
' 97 and 99. The labels ReportesSimplificados, ReportesCompletos and ReportesDiferencial keep
' those permission results across postbacks. TipoReporte_SelectedIndexChanged shows the panels the
' chosen type needs, and BtnAceptar_Click reads the same controls to build the report URL.
Partial Public Class reporte_ventas
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Written on every request, before the login check, so it is set even when the request is
        ' redirected below.
        Session("Action") = "/covesR/dispensarios/reporte_ventas.aspx?algo=0"

        Dim Acceso As AccesoCoves

        ' A request with Bandera=1 carries credentials and a station number; after
        ' ValidarUsuarioCOVES runs, its user number and nickname are copied into session so later
        ' requests skip this branch. NumEs is taken from the request as given.
        If Request.Item("Bandera") = "1" Then

            Acceso = New AccesoCoves
            Acceso.ValidarUsuarioCOVES(Application("Conexion"), _
                    Request.Item("CSobreNombre"), Request.Item("CClave"), Request.Item("NumEs"))

            Session("Usuario_COVES") = Acceso.NumUsuarioCOVES
            Session("SobreNombre") = Acceso.SobreNombre
            Session("NumEs") = Request.Item("NumEs")

        End If

        ' A non-numeric user number (nothing in session, or a validation that did not set one)
        ' sends the user to the login page; Response.Redirect(url) ends the response, so nothing
        ' below runs.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.Text = Session("SobreNombre")

        Acceso = New AccesoCoves()
        ' Permission 57 gate: 0 goes to the error page with the current Err.Description, -1 stores
        ' three messages in session and returns to the main page, and 1 continues; any other
        ' return value also continues.
        Select Case (Acceso.Permiso(Application("Conexion"), Session("Usuario_COVES"), 57))
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1" _
                                + "&err=0&ref=" _
                                + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") _
                                + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Reportes"
                Session("mensaje3") = "Opcion: Reportes Generales"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select


        ' Everything in this block runs only on the first request; on postbacks the controls keep
        ' their values through view state.
        If Not Page.IsPostBack Then


            'BASES DE DATOS
            If Session("BD") = "" Then
                ' A missing Session("BD") compares equal to "" in Visual Basic, so it also falls
                ' back to the application's default database.
                Session("BD") = Application("BD")
            End If

            LBD.Text = Session("BD")

            Dim cmd As SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader

            Dim sQuery As String = ""
            Dim Connection As SqlClient.SqlConnection
            Dim sConexion As String
            Dim HorasCorte As Date

            Connection = Nothing
            cmd = New SqlClient.SqlCommand
            dr = Nothing

            sQuery = ""


            ' The connection targets the session's database, not Application("Conexion"), so
            ' station data follows the catalog shown in LBD.
            sConexion = "data source=" + Application("Servidor") + ";initial catalog=" + Session("BD") + ";persist security info=True;" _
                        + "password=" + Application("Password") + ";user id=" + Application("Usuario") + ";packet size=4096"
            ' If Open fails, the redirect ends the request before any of the queries below uses
            ' the connection.
            Try
                Connection = New SqlClient.SqlConnection(sConexion)
                Connection.Open()
                cmd.Connection = Connection
            Catch ex As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1" _
                                + "&err=0&ref=" _
                                + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") _
                                + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' dr.Read's result is not checked, so a station number with no row makes dr.Item
            ' throw, and the catch redirects with err=19 and the failing query text.
            Try
                sQuery = "Select NumEs, RazonSocial, Siglas, RFC From TEstaciones " _
                                    & "Where NumEs = @NumEs"
                cmd.CommandText = sQuery
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NumEs", Session("NumEs"))
                dr = cmd.ExecuteReader()
                dr.Read()

                CNumEs.Text = dr.Item("NumEs")
                LRazonSocialEs.Text = dr.Item("RazonSocial")
                LSiglasEs.Text = dr.Item("Siglas")
                LRFCEs.Text = dr.Item("RFC")

            Catch ex As Exception
                Connection.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1" _
                                + "&err=19&ref=" + Session("adaptador") _
                                + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, sQuery))
            Finally
                ' The reader must be closed before the next ExecuteReader on this connection,
                ' since a SqlConnection holds one open reader at a time unless multiple active
                ' result sets are enabled.
                If dr IsNot Nothing Then dr.Close()
            End Try


            Try
                sQuery = "Select HoraCorteGasolinera From TEstaciones " _
                                               & "Where NumEs = @NumEs"

                cmd.CommandText = sQuery
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NumEs", Session("NumEs"))
                dr = cmd.ExecuteReader()
                dr.Read()
                ' Only the time part of this value is used later, through FormatDateTime(...,
                ' vbShortTime).
                HorasCorte = dr.Item("HoraCorteGasolinera")


            Catch ex As Exception
                ' If the cut-off hour can't be read, this string is converted to a Date. Only its
                ' time is used, so the hour fields show the 06:00 time.
                HorasCorte = "01-01-2001 06:00:00"
            Finally
                dr.Close()
            End Try


            Try
                sQuery = "Select NumPosCarga, Descripcion From TPosCarga Where NumEs = @NumEs"
                cmd.CommandText = sQuery
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                ' The same query runs twice because a data reader is forward-only and DataBind
                ' consumes it, so each list needs its own reader. The parameter is CNumEs.Text,
                ' which holds the station just loaded. Errors here are swallowed and leave the
                ' lists empty.
                dr = cmd.ExecuteReader()

                PosCarga.DataSource = dr
                PosCarga.DataTextField = "Descripcion"
                PosCarga.DataValueField = "NumPosCarga"
                PosCarga.DataBind()
                dr.Close()

                dr = cmd.ExecuteReader()

                PosCargaDisp.DataSource = dr
                PosCargaDisp.DataTextField = "Descripcion"
                PosCargaDisp.DataValueField = "NumPosCarga"
                PosCargaDisp.DataBind()

            Catch ex As Exception

            Finally
                dr.Close()
                Connection.Close()
            End Try

            ' With nothing saved in session, the range runs from yesterday at the cut-off hour to
            ' today at the cut-off hour. For example, with a 06:00 cut-off on day N it runs from
            ' day N-1 06:00 to day N 06:00. A range saved by an earlier request is reused instead.
            If Session("FechaInicial") = "" Then
                CFechaInicial.Value = FormatDateTime(DateAdd(DateInterval.Day, -1, Now), vbShortDate)
                CHoraInicial.Text = Fechas.Hora4(FormatDateTime(HorasCorte, vbShortTime))
            Else
                CFechaInicial.Value = FormatDateTime(CDate(Session("FechaInicial")), vbShortDate)
                CHoraInicial.Text = Fechas.Hora4(FormatDateTime(CDate(Session("FechaInicial")), vbShortTime))
            End If

            If Session("FechaFinal") = "" Then
                CFechaFinal.Value = FormatDateTime(Now, vbShortDate)
                CHoraFinal.Text = Fechas.Hora4(FormatDateTime(HorasCorte, vbShortTime))
            Else
                CFechaFinal.Value = FormatDateTime(CDate(Session("FechaFinal")), vbShortDate)
                CHoraFinal.Text = Fechas.Hora4(FormatDateTime(CDate(Session("FechaFinal")), vbShortTime))
            End If


            ' Report type 19 uses this cut-off hour for both ends of the range instead of
            ' CHoraInicial and CHoraFinal.
            CHoraCorte.Text = Fechas.Hora4(FormatDateTime(HorasCorte, vbShortTime))


            'REPORTE SIMPLIFICADO
            Select Case (Acceso.Permiso(Application("Conexion"), Session("Usuario_COVES"), 93))
                ' Permission 93: without it, items 5 and 4 are removed; FindByValue gets an
                ' Integer, which is converted to the string "5" or "4". Each value removed must
                ' still be in the list, because a missing item gives IndexOf -1 and RemoveAt(-1)
                ' throws.
                Case 0
                    Response.Redirect(Application("PaginaError") + "?back=-1" _
                                    + "&err=0&ref=" _
                                    + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") _
                                    + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
                Case -1
                    TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue(5)))
                    TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue(4)))

                Case 1
            End Select


            ' The results of permissions 95, 97 and 99 are kept as "0" or "1" in labels so that
            ' later postbacks, such as BtnAceptar_Click, can read them without querying again.
            Select Case (Acceso.Permiso(Application("Conexion"), Session("Usuario_COVES"), 95))
                Case 0
                    Response.Redirect(Application("PaginaError") + "?back=-1" _
                                    + "&err=0&ref=" _
                                    + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") _
                                    + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
                Case -1
                    ReportesSimplificados.Text = "0"

                Case 1
                    ReportesSimplificados.Text = "1"

            End Select

            Select Case (Acceso.Permiso(Application("Conexion"), Session("Usuario_COVES"), 97))
                Case 0
                    Response.Redirect(Application("PaginaError") + "?back=-1" _
                                    + "&err=0&ref=" _
                                    + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") _
                                    + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
                Case -1
                    ReportesCompletos.Text = "0"

                Case 1
                    ReportesCompletos.Text = "1"

            End Select

            Select Case (Acceso.Permiso(Application("Conexion"), Session("Usuario_COVES"), 99))
                Case 0
                    Response.Redirect(Application("PaginaError") + "?back=-1" _
                                    + "&err=0&ref=" _
                                    + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") _
                                    + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
                Case -1
                    ReportesDiferencial.Text = "0"

                Case 1
                    ReportesDiferencial.Text = "1"
            End Select


            ' Complete and simplified permissions combine as follows. With neither, items 0, 1, 3,
            ' 7 and 20 go, and 4 if it is still there. With only simplified, RadioVentas is
            ' unchecked and hidden and 4 goes if present. With only complete, 20, 7 and 8 go and
            ' RadioVentas stays checked but hidden. With both, RadioVentas is shown.
            Select Case ReportesCompletos.Text
                Case "0"
                    If ReportesSimplificados.Text = "0" Then
                        TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue("0")))
                        TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue("1")))
                        TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue("3")))

                        TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue("7")))


                        'INVENTARIOS SI ES QUE ES GASOLINERA
                        TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue("20")))


                        'REPORTE DE TEMPERATURAS
                        Try
                            ' Item 4 may already be gone from the permission 93 branch, so this
                            ' removal is wrapped in a Try that ignores the failure.
                            TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue("4")))
                        Catch

                        End Try

                    Else

                        ' Unchecking and hiding RadioVentas means BtnAceptar_Click never sets
                        ' Ventas=1 for a user who only has simplified reports.
                        RadioVentas.Checked = False
                        RadioVentas.Visible = False


                        Try
                            TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue("4")))
                        Catch

                        End Try

                    End If


                Case "1"
                    If ReportesSimplificados.Text = "0" Then
                        ' RadioVentas is checked but hidden. BtnAceptar sends Ventas=1 when the
                        ' box is checked and visible, or checked with complete-report permission.
                        RadioVentas.Checked = True
                        RadioVentas.Visible = False

                        'INVENTARIOS SI ES QUE ES GASOLINERA
                        TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue("20")))

                        'VENTAS
                        TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue("7")))

                        'VOLUMENES
                        TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue("8")))


                    Else
                        ' The checked state from the page markup is kept, and the user can change
                        ' it.
                        RadioVentas.Visible = True


                    End If

            End Select

            'REPORTE DIFERENCIAL
            If ReportesDiferencial.Text = "0" Then

                ' Without the differential permission, both 16 (differential) and 19 (breakdown by
                ' cut-off) are removed; both must still be in the list for RemoveAt to succeed.
                TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue(16)))
                TipoReporte.Items.RemoveAt(TipoReporte.Items.IndexOf(TipoReporte.Items.FindByValue(19)))

            End If

        End If

        ' This runs on every request, postbacks included, so the session always holds the range
        ' currently in the fields. On the first visit it stores the defaults computed above, and a
        ' later first load reads them back.
        If CFechaInicial.Value <> "" Then
            Session("FechaInicial") = CFechaInicial.Value & " " & Fechas.Hora5(CHoraInicial.Text)
        End If

        If CFechaFinal.Value <> "" Then
            Session("FechaFinal") = CFechaFinal.Value & " " & Fechas.Hora5(CHoraFinal.Text)
        End If

    End Sub

    ''' <summary>
    ''' Every panel is hidden and the hour fields reset first, so that switching types doesn't leave
    ''' the previous type's inputs showing. Each case then turns on only what that type sends in
    ''' BtnAceptar_Click.
    ''' </summary>
    Private Sub TipoReporte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipoReporte.SelectedIndexChanged
        PanelFechas.Visible = False
        PanelPosCarga.Visible = False
        PanelPosCargas.Visible = False
        PanelDetallado.Visible = False
        PanelGraficos.Visible = False
        PanelVentas.Visible = False
        CHoraInicial.Visible = True
        CHoraFinal.Visible = True
        LHoraCorte.Visible = False
        CHoraCorte.Visible = False

        ' SelectedItem.Value is a string compared with Integer cases, so Visual Basic converts it;
        ' "19" matches Case 19.
        Select Case TipoReporte.SelectedItem.Value

            Case 0  ' NumControl
                PanelFechas.Visible = True

                PanelVentas.Visible = True

            Case 1  'HistorialCorte
                PanelFechas.Visible = True
                PanelVentas.Visible = True

            Case 16  'Reporte diferencial

                PanelFechas.Visible = True

            ' Type 19 hides the start and end hours and shows the cut-off hour, matching
            ' BtnAceptar_Click, which uses CHoraCorte for both dates of this type.
            Case 19 'DesgloceT
                PanelFechas.Visible = True
                LHoraCorte.Visible = True
                CHoraCorte.Visible = True
                CHoraInicial.Visible = False
                CHoraFinal.Visible = False

            Case 2  'MedicionT
                PanelFechas.Visible = True

            Case 18  'MedicionG
                PanelFechas.Visible = True

            Case 9  'ProductoAgua
                PanelFechas.Visible = True

            Case 21  'Enlace de mediciones TULSA
                PanelFechas.Visible = True


            Case 3 'Cambios de precio
                PanelFechas.Visible = True
                PanelVentas.Visible = True

            Case 20 'Inventario
                PanelFechas.Visible = True


            ' Types 4 and 5 show PanelPosCargas, whose selection reaches BtnAceptar_Click through
            ' the posted PosCargaAut field.
            Case 4  'Temperaturas 
                PanelFechas.Visible = True
                PanelPosCargas.Visible = True
                PanelVentas.Visible = True


            Case 5  'Dispensarios detallados
                PanelFechas.Visible = True
                PanelPosCargas.Visible = True

            Case 6  'Despachos RMU
                PanelFechas.Visible = True

            Case 7  'Ventas
                PanelFechas.Visible = True
                PanelDetallado.Visible = True

            Case 8  'Volumenes
                PanelFechas.Visible = True
                PanelDetallado.Visible = True

        End Select

        ' Any TipoUsuario other than 0 hides PanelVentas whatever the type. A missing session
        ' value converts to 0 here, so the panel stays as the case left it.
        If Session("TipoUsuario") <> 0 Then
            PanelVentas.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Builds the URL for reporte_dispensarios.aspx from TipoReporte and the date, position, detail
    ''' and sales controls, and has the browser open it in a popup. Each type adds only the
    ''' parameters its panels collect.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        Dim FechaInicial As String = ""
        Dim FechaFinal As String = ""
        Dim PosCargas As String = ""
        Dim Detallado As String = ""
        Dim Ventas As String = ""
        Dim SQL As String = ""

        ' For type 19 both ends take the cut-off hour, so the range spans whole cut-off days, for
        ' example day N-1 at 06:00 to day N at 06:00.
        If TipoReporte.SelectedItem.Value = 19 Then
            FechaInicial = CFechaInicial.Value & " " & Fechas.Hora5(CHoraCorte.Text)
            FechaFinal = CFechaFinal.Value & " " & Fechas.Hora5(CHoraCorte.Text)
        Else
            FechaInicial = CFechaInicial.Value & " " & Fechas.Hora5(CHoraInicial.Text)
            FechaFinal = CFechaFinal.Value & " " & Fechas.Hora5(CHoraFinal.Text)
        End If

        ' The date text holds a space and date and time separators, so it is URL-encoded before
        ' going into the query string; the space becomes "+".
        FechaInicial = System.Web.HttpUtility.UrlEncode(FechaInicial)
        FechaFinal = System.Web.HttpUtility.UrlEncode(FechaFinal)

        ' Positions come from the raw posted field PosCargaAut, not from the PosCarga lists. If
        ' the field is absent, the concatenation below yields an empty PosCargas parameter.
        PosCargas = System.Web.HttpUtility.UrlEncode(Request.Item("PosCargaAut"))

        If ChkDetallado.Checked = True Then
            Detallado = "1"
        Else
            Detallado = "0"

        End If


        ' When the box is unchecked, or hidden without complete-report permission, Ventas stays ""
        ' rather than "0", so the report URL carries "Ventas=" with no value.
        If RadioVentas.Checked = True And (RadioVentas.Visible = True Or ReportesCompletos.Text = "1") Then
            Ventas = "1"
        End If


        ' The URL always starts with TipoReporte followed by "&", and each case appends its own
        ' parameters after it.
        SQL = "/covesR/dispensarios/reporte_dispensarios.aspx" _
                & "?TipoReporte=" & TipoReporte.SelectedItem.Value.ToString & "&"


        Select Case TipoReporte.SelectedItem.Value
            Case 0  ' NumControl
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal _
                      & "&Ventas=" & Ventas

            Case 1  'HistorialCorte
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal _
                      & "&Ventas=" & Ventas

            Case 16  'Reporte diferencial
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal _
                      & "&Ventas=" & Ventas


            Case 2  'MedicionT
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal


            Case 18  'MedicionG
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal


            Case 9  'ProductoAgua
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal

            Case 21  'Enlace de mediciones TULSA
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal

            Case 3 'Cambios de precio
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal _
                      & "&Ventas=" & Ventas


            Case 20 'Inventario
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal

            Case 19 'Desgloce
                ' sinT=1 is added only for type 19; its dates already use the cut-off hour chosen
                ' above.
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal _
                      & "&sinT=1"


            Case 4  'Temperaturas 
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal _
                      & "&PosCargas=" & PosCargas _
                      & "&Ventas=" & Ventas

            Case 5  'Dispensarios detallados
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal _
                      & "&PosCargas=" & PosCargas

            Case 6  'Despachos RMU
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal


            Case 7  'Ventas
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal _
                      & "&Detallado=" & Detallado


            Case 8  'Volumenes
                SQL = SQL & "FechaInicial=" & FechaInicial _
                      & "&FechaFinal=" & FechaFinal _
                      & "&Detallado=" & Detallado

        End Select

        ' The URL is escaped for a single-quoted JavaScript string and written as a script that
        ' opens a window named ReporteDispensarios. Because window.open reuses a window with the
        ' same name, repeated clicks load each report into that one popup.
        Response.Write("<script>window.open('" & System.Web.HttpUtility.JavaScriptStringEncode(SQL) & "','ReporteDispensarios'," _
                     & "'scrollbars=yes,width=1023,height=690,left=0,top=0');</script>")


    End Sub

    ''' <summary>
    ''' Returns True only when a TUsuariosCoves row named 'Varios' has a Clave equal to the
    ''' encrypted argument. If there is no row, dr.Item throws and the catch returns False. The
    ''' query uses Application("Conexion"), not the session database, and the Finally closes the
    ''' connection on both paths.
    ''' </summary>
    Protected Function Validar2daContraseña(ByVal Contraseña2da As String) As Boolean

        Dim cmd As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        Dim sQuery As String = ""
        Dim Connection As SqlClient.SqlConnection
        Dim sConexion As String

        Connection = Nothing
        cmd = New SqlClient.SqlCommand
        dr = Nothing

        sQuery = ""

        sConexion = Application("Conexion")
        Try
            Connection = New SqlClient.SqlConnection(sConexion)
            Connection.Open()
            cmd.Connection = Connection
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1" _
                            + "&err=0&ref=" _
                            + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") _
                            + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            sQuery = "Select NumUsuarioCOVES From TUsuariosCoves Where Nombre = " _
                                        & "'Varios' and Clave = @Clave"
            cmd.CommandText = sQuery
            ' The stored key is compared in encrypted form, so the argument is passed through
            ' encripta.encriptar before being bound.
            cmd.Parameters.AddWithValue("@Clave", encripta.encriptar(Contraseña2da))
            dr = cmd.ExecuteReader()
            dr.Read()
            sQuery = dr.Item("NumUsuarioCOVES")

            Return True

        Catch
            Return False

        Finally
            Connection.Close()
        End Try


    End Function

    ''' <summary>
    ''' Stores this page's path under RegresarBD before leaving for BD.aspx. LBD shows
    ''' Session("BD"), the catalog that Page_Load uses to build its connection string.
    ''' </summary>
    Private Sub LBD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBD.Click
        Session("RegresarBD") = "/covesR/dispensarios/reporte_ventas.aspx"
        Response.Redirect("/covesR/BD.aspx")
    End Sub
End Class
