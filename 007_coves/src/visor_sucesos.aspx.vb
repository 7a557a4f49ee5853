' Shows Windows event log entries from the Application or Security log in a paged grid, filtered
' by a date and time range. Page_Load first gets the user from the login request or the session,
' then checks permission 91 and redirects away on failure. On the first load it fills in today's
' range and binds the grid. Searching, changing the log type and paging each rebuild the rows
' through CreateDataSource, which reads the event logs again. Grid commands and the report button
' open separate windows.
Imports System.Data

Public Class visor_sucesos
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set on every request, before the user and permission checks.
        Session("Action") = "/covesR/gasolinera/visor/visor_sucesos.aspx?algo=0"
        Dim AccesoC As AccesoCoves
        'Si el usuario viene de login
        If Request("Bandera") = "1" Then
            Dim Usuario As New AccesoCoves
            Usuario.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = Usuario.NumUsuarioCOVES
            Session("SobreNombre") = Usuario.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If

        ' A session without a numeric user number means validation never happened or failed, so
        ' the request goes to the login page.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.Text = Session("SobreNombre")
        AccesoC = New AccesoCoves
        ' 0 sends the user to the error page with database details, and -1 shows a denial message.
        ' 1 continues, and any other value also falls through and continues.
        Select Case AccesoC.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Visor de Sucesos"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
                'Ejecutar
        End Select

        ' Defaults are set only on the first load, so values typed by the user survive postbacks.
        If Not Page.IsPostBack Then
            Dim Sql As String = ""
            ' Any failure on the first load sends the user to the error page.
            Try
                CFechaInicial.Text = FormatDateTime(Now, DateFormat.ShortDate)
                CFechaFinal.Text = FormatDateTime(Now, DateFormat.ShortDate)
                ' Times are kept as four-digit text and go through Fechas.Hora5 before they are
                ' joined with the dates.
                CHoraInicial.Text = "0000"
                CHoraFinal.Text = "2359"
                Session("Sql") = Sql
                DatosSucesos.DataSource = CreateDataSource()
                DatosSucesos.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=Visor de Sucesos&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The new page index must be set before rebinding. The rows are rebuilt because the table is
    ''' not kept between requests.
    ''' </summary>
    Private Sub DatosSucesos_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosSucesos.PageIndexChanged
        DatosSucesos.CurrentPageIndex = e.NewPageIndex
        DatosSucesos.DataSource = CreateDataSource()
        DatosSucesos.DataBind()
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        DatosSucesos.DataSource = CreateDataSource()
        DatosSucesos.DataBind()
    End Sub

    ''' <summary>
    ''' Builds the same range text that the grid filter uses. Each value is URL-encoded, then the
    ''' whole URL is JavaScript-encoded, so quotes cannot end the script string.
    ''' </summary>
    Private Sub BtnReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Sql As String = ""
        Dim FechaFinal, FechaInicial As String
        FechaInicial = CFechaInicial.Text & " " & Fechas.Hora5(CHoraInicial.Text)
        FechaFinal = CFechaFinal.Text & " " & Fechas.Hora5(CHoraFinal.Text)
        Dim UrlReporte As String = "/covesR/tanques/reporte_tanques.aspx?TipoReporte=10&FechaInicial=" & System.Web.HttpUtility.UrlEncode(FechaInicial) & "&FechaFinal=" & System.Web.HttpUtility.UrlEncode(FechaFinal)
        ' The script is written ahead of the page output. Its window name lets repeated clicks
        ' reuse one report window.
        Response.Write("<script>window.open('" & System.Web.HttpUtility.JavaScriptStringEncode(UrlReporte) & "','ReporteTanques','scrollbars=yes,width=1023,height=690,left=0,top=0');</script>")
    End Sub

    ''' <summary>
    ''' Builds nine text columns and scans every event log whose display name matches the selected
    ''' type. It keeps the entries inside the range and returns a view over the table.
    ''' </summary>
    Public Function CreateDataSource() As System.Collections.ICollection
        Dim dt As New DataTable
        Dim dr As DataRow

        dt.Columns.Add(New DataColumn("Imagen", GetType(String)))
        dt.Columns.Add(New DataColumn("Tipo", GetType(String)))
        dt.Columns.Add(New DataColumn("Fecha", GetType(String)))
        dt.Columns.Add(New DataColumn("Origen", GetType(String)))
        dt.Columns.Add(New DataColumn("Categoria", GetType(String)))
        dt.Columns.Add(New DataColumn("Suceso", GetType(String)))
        dt.Columns.Add(New DataColumn("Usuario", GetType(String)))
        dt.Columns.Add(New DataColumn("Equipo", GetType(String)))
        dt.Columns.Add(New DataColumn("IDSuceso", GetType(String)))

        ' All logs on the local machine are fetched. The Finally block disposes them even if
        ' reading fails.
        Dim EventLogs As EventLog() = EventLog.GetEventLogs        'Arreglo de Logs
        Try
        Dim LogIndex, EntryIndex As Integer
        Dim TipoEvento, TipoSuceso As String

        ' Only the values "1" and "2" set the names to look for.
        Select Case RadioTipoSuceso.SelectedItem.Value
            Case "1"
                TipoSuceso = "Aplicación"
                TipoEvento = "Application"
            Case "2"
                TipoSuceso = "Seguridad"
                TipoEvento = "Security"
        End Select

        For LogIndex = 0 To EventLogs.Length - 1
            ' The Spanish and English display names are both accepted, so either system language
            ' matches.
            If (EventLogs(LogIndex).LogDisplayName = TipoSuceso) Or (EventLogs(LogIndex).LogDisplayName = TipoEvento) Then
                ' Entries are indexed oldest first, so walking downward lists the newest first.
                ' For example, a Count of 500 visits 499 down to 0.
                For EntryIndex = EventLogs(LogIndex).Entries.Count - 1 To 0 Step -1
                    ' The start instant is included and the end minute is included whole. The
                    ' bounds are reparsed for every entry with the server's culture settings.
                    If CDate(CFechaInicial.Text & " " & Fechas.Hora5(CHoraInicial.Text)) <= EventLogs(LogIndex).Entries(EntryIndex).TimeGenerated And CDate(CFechaFinal.Text & " " & Fechas.Hora5(CHoraFinal.Text)).AddMinutes(1) > EventLogs(LogIndex).Entries(EntryIndex).TimeGenerated Then
                        dr = dt.NewRow
                        ' EntryType names not listed here, such as the Security log's audit types,
                        ' leave the image cell empty.
                        Select Case EventLogs(LogIndex).Entries(EntryIndex).EntryType.ToString
                            Case "Error"
                                dr(0) = "<img src='/covesR/design/Error.gif'>"
                            Case "Information", "Información"
                                dr(0) = "<img src='/covesR/design/Informacion.gif'>"
                            Case "Warning", "Advertencia"
                                dr(0) = "<img src='/covesR/design/Advertencia.gif'>"
                        End Select
                        dr(1) = EventLogs(LogIndex).Entries(EntryIndex).EntryType.ToString
                        dr(2) = Fechas.FechaHora(EventLogs(LogIndex).Entries(EntryIndex).TimeGenerated.ToString)
                        dr(3) = EventLogs(LogIndex).Entries(EntryIndex).Source.ToString
                        dr(4) = EventLogs(LogIndex).Entries(EntryIndex).Category.ToString
                        dr(5) = EventLogs(LogIndex).Entries(EntryIndex).EventID.ToString
                        ' Reading UserName can throw. The error is ignored and the user cell stays
                        ' empty.
                        Try
                            dr(6) = EventLogs(LogIndex).Entries(EntryIndex).UserName
                        Catch
                        End Try
                        dr(7) = EventLogs(LogIndex).Entries(EntryIndex).MachineName.ToString
                        ' This entry index is what DatosSucesos_DeleteCommand later reads back
                        ' from grid cell 9.
                        dr(8) = EventLogs(LogIndex).Entries(EntryIndex).Index.ToString
                        dt.Rows.Add(dr)
                    End If
                Next
            End If
        Next
        Finally
            For Each UnLog As EventLog In EventLogs
                UnLog.Dispose()
            Next
        End Try
        ' A blank row is always appended, so the bound view has at least one row even when nothing
        ' matches. Its columns 6 to 8 stay unset.
        dr = dt.NewRow
        dr(0) = ""
        dr(1) = ""
        dr(2) = ""
        dr(3) = ""
        dr(4) = ""
        dr(5) = ""
        dt.Rows.Add(dr)
        Dim dv As New DataView(dt)
        Return dv
    End Function

    ''' <summary>
    ''' Reloads as soon as the log type changes, keeping the current page index.
    ''' </summary>
    Private Sub RadioTipoSuceso_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioTipoSuceso.SelectedIndexChanged
        DatosSucesos.DataSource = CreateDataSource()
        DatosSucesos.DataBind()
    End Sub

    Private Sub DatosSucesos_DeleteCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosSucesos.DeleteCommand
        ' Only a positive numeric index opens the detail window. The blank trailing row and index
        ' 0 are skipped. The selected log type is passed along so the detail page reads the same
        ' log.
        If IsNumeric(e.Item.Cells(9).Text) AndAlso CDbl(e.Item.Cells(9).Text) > 0 Then
            Response.Write("<script>window.open('/covesR/gasolinera/visor/suceso.aspx?TipoSuceso=" & RadioTipoSuceso.SelectedItem.Value.ToString & "&IDSuceso=" & e.Item.Cells(9).Text & "','Sucesos','resizable=no,width=550,height=350,left=0,top=0');</script>")
        End If
    End Sub

End Class
