Imports System.Data.SqlClient

' New service station ("Alta Estacion de Servicio"): the base of the generated page
' ASP.gasolinera_estaciondeservicio_alta_estacion_aspx, which builds these controls. It inserts the
' TEstaciones row that estacionservicio1 inserts on its "NUEVA" path, in a transaction with its
' bitácora entry, and shows the new station.
Public Class alta_estacion
    Inherits System.Web.UI.Page

    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LabelNumEs As System.Web.UI.WebControls.Label
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    Protected WithEvents CRazonSocial As System.Web.UI.WebControls.TextBox
    Protected WithEvents CSiglas As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDireccion As System.Web.UI.WebControls.TextBox
    Protected WithEvents CCiudad As System.Web.UI.WebControls.TextBox
    Protected WithEvents CColonia As System.Web.UI.WebControls.TextBox
    Protected WithEvents CCodigoPostal As System.Web.UI.WebControls.TextBox
    Protected WithEvents CRFC As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTelefono As System.Web.UI.WebControls.TextBox
    Protected WithEvents CFax As System.Web.UI.WebControls.TextBox
    Protected WithEvents CIVA As System.Web.UI.WebControls.TextBox
    Protected WithEvents CClavePemex As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    Protected WithEvents CPeriodoDeReintentos As System.Web.UI.WebControls.TextBox
    Protected WithEvents Textbox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Textbox2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Textbox3 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Textbox4 As System.Web.UI.WebControls.TextBox
    Protected WithEvents CMontoImpAutomatica As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTimeOutImpresion As System.Web.UI.WebControls.TextBox
    Protected WithEvents CIntervaloMinutosCoves As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDirIPCodiServer As System.Web.UI.WebControls.TextBox
    Protected WithEvents CPuertoCodiServer As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDHCPServer As System.Web.UI.WebControls.TextBox
    Protected WithEvents CMascaraSubred As System.Web.UI.WebControls.TextBox
    Protected WithEvents CPuertaEnlace As System.Web.UI.WebControls.TextBox
    Protected WithEvents CEstado As DropDownList
    Protected WithEvents VRazonSocial As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VSiglas As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VDireccion As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VCiudad As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VColonia As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VEstado As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VCodigoPostal As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VRFC As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VTelefono As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VFax As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VIVA As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Requiredfieldvalidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VNumEs As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VPeriodoDeReintentos As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VTimeOutImpresion As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VIntervaloMinutosCoves As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RERazonSocial As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RESiglas As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents REDireccion As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RECiudad As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents REColonia As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RECodigoPostal As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RERFC As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RETelefono As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents REFax As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents Regularexpressionvalidator1 As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RENumEs As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents REPeriodoDeReintentos As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents RETimeOutImpresion As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents REIntervaloMinutosCoves As System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents REIVA As RangeValidator
    Protected WithEvents BtnGuardar As Button
    Protected WithEvents BtnAtras As HtmlInputButton
    Protected WithEvents forma As HtmlForm

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Session("Action") = "/covesR/gasolinera/estaciondeservicio/alta_estacion.aspx?algo=0"
        If Request("Bandera") = "1" Then
            Dim usuario As New AccesoCoves
            usuario.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            Session("Usuario_COVES") = usuario.NumUsuarioCOVES
            Session("SobreNombre") = usuario.SobreNombre
            Session("NumEs") = Request("NumEs")
        End If
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If
        LUsuario.Text = Session("SobreNombre")

        ' This is the same privilege number 91 as the other configuration pages: 0 goes to the
        ' error page, -1 goes back with the denial messages, and any other value continues.
        Select Case New AccesoCoves().Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Estacion de Servicio"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
        End Select

        ' The state list is loaded only on the first request. On the save postback its items and
        ' selection come back from view state.
        If Not Page.IsPostBack Then
            Dim strsql As String = "Select * From TEstados"
            Try
                Dim ds As New DataSet
                Dim da As New SqlDataAdapter(strsql, CStr(Application("Conexion")))
                da.Fill(ds, "TEstados")
                CEstado.DataTextField = "Descripcion"
                ' The list shows each state's Descripcion and posts its Estado code, which becomes
                ' @Estado on save.
                CEstado.DataValueField = "Estado"
                CEstado.DataSource = ds.Tables("TEstados").DefaultView
                CEstado.DataBind()
                ' The extra first item has a single space as both text and value. It is what is
                ' selected until the user picks a state, so an untouched list posts " " as the
                ' state.
                CEstado.Items.Insert(0, " ")
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=20&error=" & encripta.QuitarCambioDeLinea(Err.Description, strsql))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The station row and its log row are written in one transaction. On success the browser goes
    ''' to the station page for the new number; any failure rolls back and goes to the error page.
    ''' </summary>
    Private Sub BtnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGuardar.Click
        Dim CNE As SqlConnection = Nothing
        Dim trans As SqlTransaction = Nothing
        Dim cmd As New SqlCommand
        Dim StrSQL As String = ""
        Try
            CNE = New SqlConnection(Application("Conexion"))
            CNE.Open()
            trans = CNE.BeginTransaction
            cmd.Connection = CNE
            cmd.Transaction = trans
        Catch
            ' If the connection can't be opened, the redirect ends the request before any insert
            ' is attempted.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            StrSQL = "Insert Into TEstaciones " &
                     "(NumEs, Siglas, RazonSocial, Direccion, Colonia, Ciudad, Estado, CodigoPostal, Telefono, Fax, RFC, DirIPCodiServer, PuertoCodiServer, PuertaEnlace, MascaraSubred, DHCPServer, IVA, MontoImpAutomatica, ClavePemex, TimeOutImpresion, PeriodoDeReintentos, IntervaloMinutosCoves) " &
                     "Values (@NumEs, @Siglas, @RazonSocial, @Direccion, @Colonia, @Ciudad, @Estado, @CodigoPostal, @Telefono, @Fax, @RFC, @DirIPCodiServer, @PuertoCodiServer, @PuertaEnlace, @MascaraSubred, @DHCPServer, @IVA, @MontoImpAutomatica, @ClavePemex, @TimeOutImpresion, @PeriodoDeReintentos, @IntervaloMinutosCoves)"
            ' The station number is whatever the user typed into CNumEs, not the session station.
            ' Every value is passed as text and converted by the database to the column type. A
            ' value that won't convert throws and lands in the Catch, which rolls back.
            cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cmd.Parameters.AddWithValue("@Siglas", CSiglas.Text)
            cmd.Parameters.AddWithValue("@RazonSocial", CRazonSocial.Text)
            cmd.Parameters.AddWithValue("@Direccion", CDireccion.Text)
            cmd.Parameters.AddWithValue("@Colonia", CColonia.Text)
            cmd.Parameters.AddWithValue("@Ciudad", CCiudad.Text)
            ' This is the posted Estado code from the state list, or " " when the blank first item
            ' is still selected.
            cmd.Parameters.AddWithValue("@Estado", CEstado.SelectedItem.Value.ToString)
            cmd.Parameters.AddWithValue("@CodigoPostal", CCodigoPostal.Text)
            cmd.Parameters.AddWithValue("@Telefono", CTelefono.Text)
            cmd.Parameters.AddWithValue("@Fax", CFax.Text)
            cmd.Parameters.AddWithValue("@RFC", CRFC.Text)
            cmd.Parameters.AddWithValue("@DirIPCodiServer", CDirIPCodiServer.Text)
            cmd.Parameters.AddWithValue("@PuertoCodiServer", CPuertoCodiServer.Text)
            cmd.Parameters.AddWithValue("@PuertaEnlace", CPuertaEnlace.Text)
            cmd.Parameters.AddWithValue("@MascaraSubred", CMascaraSubred.Text)
            cmd.Parameters.AddWithValue("@DHCPServer", CDHCPServer.Text)
            cmd.Parameters.AddWithValue("@IVA", CIVA.Text)
            cmd.Parameters.AddWithValue("@MontoImpAutomatica", CMontoImpAutomatica.Text)
            cmd.Parameters.AddWithValue("@ClavePemex", CClavePemex.Text)
            cmd.Parameters.AddWithValue("@TimeOutImpresion", CTimeOutImpresion.Text)
            cmd.Parameters.AddWithValue("@PeriodoDeReintentos", CPeriodoDeReintentos.Text)
            cmd.Parameters.AddWithValue("@IntervaloMinutosCoves", CIntervaloMinutosCoves.Text)
            cmd.CommandText = StrSQL
            cmd.ExecuteNonQuery()
            ' The parameters are cleared because the log insert adds @NumEs again. Two parameters
            ' with the same name on one command would make the next statement fail.
            cmd.Parameters.Clear()

            ' The log row records the session user and the new station number with a fixed text.
            ' It has no tank number, unlike the tank page's log rows.
            StrSQL = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, Descripcion) Values (@UsuarioCoves, @NumEs, 'Alta de Estacion Servicio')"
            cmd.Parameters.AddWithValue("@UsuarioCoves", Session("Usuario_COVES").ToString)
            cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cmd.CommandText = StrSQL
            cmd.ExecuteNonQuery()
            ' Commit happens only after both inserts succeed, so a station is never saved without
            ' its log entry.
            trans.Commit()
        Catch
            ' Rollback undoes the station insert too when only the log insert failed. The
            ' connection is closed here because the redirect ends the request before the Close
            ' below.
            trans.Rollback()
            CNE.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=" & "Alta de Estacion de Servicio: " & CRazonSocial.Text & "&error=" & encripta.QuitarCambioDeLinea(Err.Description, StrSQL))
        End Try
        CNE.Close()
        ' The new station's number goes in the query string so the station page opens on the row
        ' just created.
        Response.Redirect("/covesR/gasolinera/estaciondeservicio/estacionservicio.aspx?NumEs=" & CNumEs.Text)
    End Sub

    ''' <summary>
    ''' The Atras button is an HTML input button with a server click handler. It leaves without
    ''' saving, back to the main page.
    ''' </summary>
    Private Sub BtnAtras_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAtras.ServerClick
        Response.Redirect("/covesR/coves.aspx")
    End Sub
End Class
