Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient
''' <summary>
''' Lists the reception records of the station held in session within a date and time range, in a
''' pageable grid, and fills header labels with that station's data. Page_Load can sign a user in
''' from request values, sends anyone without a numeric user number in session to the login page,
''' and on first load builds a query for the whole current day. Every query is stored in
''' Session("Sql") before DoDataBind runs it, so paging can replay the last search. DoDataBind fills
''' the grid, then reads the station row over the same connection. Choosing a row opens the detail
''' page for that reception number.
''' </summary>
Public Class recepciones
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LRazonSocial As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LSiglas As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LRFC As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LClavePemex As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CFechaInicial As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CHoraInicial As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VFechaInicial As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VHoraInicial As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents REFechaInicial As Global.System.Web.UI.WebControls.CompareValidator
    Protected WithEvents REHoraInicial As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents BtnBuscar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents CFechaFinal As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CHoraFinal As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VFechaFinal As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VHoraFinal As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents REFechaFinal As Global.System.Web.UI.WebControls.CompareValidator
    Protected WithEvents REHoraFinal As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents DatosRecepciones As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set on every request, before the session check, so it is recorded even when the user is
        ' then redirected.
        Session("Action") = "/covesR/tanques/recepciones/listar_recepciones.aspx?algo=0"

        ' When Bandera is 1, the nickname, password and station number arrive in the request; a
        ' non-numeric NumEs makes CInt throw here, outside any Try.
        If Request("Bandera") = "1" Then

            Dim ClsAccesoCoves As New Global.coves.AccesoCoves
            ClsAccesoCoves.ValidarUsuarioCOVES(Application("Conexion"), _
                    Request("CSobreNombre"), Request("CClave"), CInt(Request("NumEs")))
            Session("Usuario_COVES") = ClsAccesoCoves.NumUsuarioCOVES
            Session("SobreNombre") = ClsAccesoCoves.SobreNombre
            Session("NumEs") = CInt(Request("NumEs")).ToString()
            LUsuario.Text = Session("SobreNombre")

        End If

        ' Checked after the sign-in branch, so a validation that leaves Usuario_COVES non-numeric
        ' also redirects; Response.Redirect ends the request, so no later code runs.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.Text = Session("SobreNombre")

        ' Defaults are written only on the first request, so postbacks keep what the user typed.
        If Not (Page.IsPostBack) Then

            Dim Sql As String = ""

            Try

                CFechaInicial.Text = FormatDateTime(Now(), DateFormat.ShortDate)
                CFechaFinal.Text = FormatDateTime(Now(), DateFormat.ShortDate)

                ' These defaults cover the whole day, from 0000 to 2359.
                CHoraInicial.Text = "0000"
                CHoraFinal.Text = "2359"

                ' Set DateFormat dmy makes SQL Server read the short date as day, month, year.
                ' Here the times are fixed at 00:00 and 23:59 instead of read from the hour boxes.
                ' Single quotes in the dates are doubled. Only 'DR' rows of the session's station
                ' come back, oldest first.
                Sql = "Set DateFormat dmy Select NumRecepcion, NumEs, VolumenRecepcion, VolumenDocumentado, Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs)), Tanque=(Select Descripcion From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs) From TRecepcion Where FechaRecepcion Between '" & Replace(CFechaInicial.Text, "'", "''") & " 00:00' and '" & Replace(CFechaFinal.Text, "'", "''") & " 23:59' and NumEs = " & CInt(Session("NumEs")).ToString & " and TipoRegistro = 'DR' Order By FechaRecepcion"

                ' Saved so DatosRecepciones_PageIndexChanged can rebind the same query on a later
                ' postback.
                Session("Sql") = Sql
                DoDataBind(Sql)

            Catch
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Any failure sends the user to the error page with the error text, and for query failures the
    ''' SQL as well.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)

        Dim Conexion As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Ds As DataSet
        Dim Da As SqlDataAdapter
        Dim Dr As SqlDataReader = Nothing
        Dim StrCnx As String = Application("Conexion")

        Try

            ' If opening fails, the redirect ends the request, so the blocks below never run with
            ' a null Conexion.
            Conexion = New SqlConnection(StrCnx)
            Conexion.Open()
            Cmd.Connection = Conexion

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + _
                encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Da = New SqlDataAdapter(Sql, Conexion)
            Ds = New DataSet
            ' The table is named TRecepcion so the next line can find it; the grid's
            ' CurrentPageIndex decides which page of the view is shown.
            Da.Fill(Ds, "TRecepcion")
            DatosRecepciones.DataSource = Ds.Tables("TRecepcion").DefaultView
            DatosRecepciones.DataBind()

        Catch

            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))

        End Try

        Try

            ' Reuses the open connection through Cmd and reads only the first row. If no row
            ' exists, Read returns False and the field access throws, which lands in the Catch and
            ' redirects.
            Sql = "Select RazonSocial, Siglas, RFC, ClavePemex From TEstaciones Where NumEs = " & CInt(Session("NumEs")).ToString
            Cmd.CommandText = Sql
            Dr = Cmd.ExecuteReader
            Dr.Read()

            LRazonSocial.Text = Dr("RazonSocial")
            LSiglas.Text = Dr("Siglas")
            LRFC.Text = Dr("RFC")
            LClavePemex.Text = Dr("ClavePemex")
            Dr.Close()

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' Runs after success and after the redirect in the Catch alike, so the connection is
            ' closed either way.
            Conexion.Close()
        End Try

    End Sub

    Private Sub DatosRecepciones_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosRecepciones.PageIndexChanged

        ' The new page must be set before rebinding, because DataBind uses CurrentPageIndex to
        ' pick rows; Session("Sql") holds whichever search ran last.
        DatosRecepciones.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))

    End Sub

    Private Sub DatosRecepciones_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosRecepciones.EditCommand
        ' The comparison is between strings, not numbers: "10" > "0" is True, while "0" or an
        ' empty cell gives False and nothing happens.
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/covesR/tanques/recepciones/recepcion.aspx?NumRecepcion=" & e.Item.Cells(0).Text)
            Exit Sub
        End If
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click

        Dim Sql As String = ""

        ' Unlike the first-load query, this one takes the times from the hour boxes, passing each
        ' through Fechas.Hora5 before doubling quotes; e.g. with 0000 and 2359 the range spans the
        ' whole days typed.
        Sql = "Set DateFormat dmy Select NumRecepcion, NumEs, VolumenRecepcion, VolumenDocumentado, Producto=(Select Descripcion From TProductos Where Producto = (Select Producto From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs)), Tanque=(Select Descripcion From TTanques Where NumTanque = TRecepcion.NumTanque and NumEs = TRecepcion.NumEs) From TRecepcion Where FechaRecepcion Between '" & Replace(CFechaInicial.Text, "'", "''") & " " & Replace(Fechas.Hora5(CHoraInicial.Text), "'", "''") & " ' and '" & Replace(CFechaFinal.Text, "'", "''") & " " & Replace(Fechas.Hora5(CHoraFinal.Text), "'", "''") & "' and NumEs = " & CInt(Session("NumEs")).ToString & " and TipoRegistro = 'DR' Order By FechaRecepcion"

        ' Stored before binding so paging replays this search rather than the first-load one.
        Session("Sql") = Sql
        DoDataBind(Sql)

    End Sub

End Class
