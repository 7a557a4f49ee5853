' The page checks that the caller is logged in and holds permission 91. On first load it reads the
' latest Fechaf from table Tvr and uses it as both the start date and the default end date and
' time. On submit, BtnAceptar_Click builds an end timestamp from the entered date and time and
' runs stored procedure dbo.vxc with the start and end inside one transaction. The click reuses
' the LFechaInicial text that Page_Load set, so the first load must succeed before the button can
' work. Failures end in a redirect, either to the error page named in Application state or to
' coves.aspx with three session message lines.
#Region ".NET Framework Class Library Imports "

Imports System
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Data.SqlClient

#End Region

Partial Public Class depuracion_inicial
    Inherits System.Web.UI.Page
#Region " Código generado por el diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Web Forms.  
    'No lo modifique con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
		'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
		'No la modifique con el editor de código.
		InitializeComponent()
	End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Session("Action") = "/covesR/gasolinera/excluirmovimientos/excluir_movimientos.aspx?algo=0"
        'VERIFICAR PERMISOS
        If Request("Bandera") = "1" Then
            ' When Bandera is 1, the nickname, key and station number in the request are
            ' validated, and the resulting user number and nickname are copied into session for
            ' the checks below.
            Dim MyUsuario = New AccesoCoves
            MyUsuario.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))
            Session("Usuario_COVES") = MyUsuario.NumUsuarioCOVES
            Session("SobreNombre") = MyUsuario.SobreNombre
            Session("NumEs") = Request("NumEs")
            LUsuario.Text = Session("SobreNombre")
        End If

        ' A missing or non-numeric user number in session sends the request to coves.aspx with
        ' session=1 before any permission or database work.
        If Not IsNumeric(Session("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1" & "")
        End If
        LUsuario.Text = Session("SobreNombre")
        Dim vp As New AccesoCoves
        ' Permission 91 has three outcomes: 0 goes to the error page, -1 goes to coves.aspx with a
        ' denial message, and 1 lets the page continue.
        Select Case vp.Permiso(Application("Conexion"), Session("Usuario_COVES"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Posicion de Carga"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1" & "")
            Case 1
        End Select
        ' The query runs only on the first request, so postbacks keep the values the user has
        ' edited.
        If Not (Page.IsPostBack) Then
            Dim CnTemp As SqlConnection = Nothing
            Dim CmmTemp As New SqlCommand
            Dim DrTemp As SqlDataReader = Nothing
            'Select 
            Dim Sqlt, Cn As String
            Cn = Application("Conexion")

            Sqlt = ""
            Try
                CnTemp = New SqlConnection(Cn)
                CnTemp.Open()
                CmmTemp.Connection = CnTemp
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                Sqlt = "SELECT     Max(Fechaf) as FechaFinal FROM         Tvr "
                CmmTemp.CommandText = Sqlt
                DrTemp = CmmTemp.ExecuteReader
                ' The result of Read is not checked. If Tvr is empty, the maximum is NULL and
                ' FormatDateTime throws, so the catch shows the "cannot run" message.
                DrTemp.Read()
                CFechaFinal.Value = FormatDateTime(DrTemp("FechaFinal"), DateFormat.ShortDate)
                CHoraFinal.Text = Hora4(FormatDateTime(DrTemp("FechaFinal"), DateFormat.ShortTime))
                LFechaInicial.Text = FechaHora(DrTemp("FechaFinal"))
                ' The validators get the last end date and today's date as comparison values,
                ' which bounds the end date the user may enter.
                REFechaFinal1.ValueToCompare = FormatDateTime(DrTemp("FechaFinal"), DateFormat.ShortDate)
                REFechaFinal2.ValueToCompare = FormatDateTime(Now(), DateFormat.ShortDate)
            Catch
                Session("mensaje1") = "NO SE PUEDE HACER LA DEPURACION INICIAL"
                Session("mensaje2") = "VERIFIQUE QUE ESTE ACTIVA"
                Session("mensaje3") = " "
                Response.Redirect("/covesR/coves.aspx?mensaje=1" & "")
            Finally
                CnTemp.Close()
            End Try
        End If
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        'Variables Locales
        Dim CnTemp As SqlConnection = Nothing
        Dim CmmTemp As New SqlCommand
        Dim Sqlt, Cn As String
        Cn = Application("Conexion")
        Sqlt = ""
        Dim Ta As SqlTransaction = Nothing
        Try
            CnTemp = New SqlConnection(Cn)
            CnTemp.Open()
            Ta = CnTemp.BeginTransaction
            CmmTemp.Connection = CnTemp
            CmmTemp.Transaction = Ta
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + encripta.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim FechaReg As Date
        ' The date text and the time text from Hora5 are joined with a space and converted to Date
        ' by Visual Basic's implicit string conversion.
        FechaReg = CFechaFinal.Value & " " & Hora5(CHoraFinal.Text)
        ' If the entered time is later than now, the entered date is kept but the current short
        ' time replaces the entered time.
        If Now() < FechaReg Then
            FechaReg = CFechaFinal.Value & " " & FormatDateTime(Now(), DateFormat.ShortTime)
        End If
        Try
            ' Set Dateformat dmy makes SQL Server read the date strings passed as parameters in
            ' day-month-year order.
            Sqlt = "Set Dateformat dmy Exec dbo.vxc @FechaInicial, @FechaFinal"
            CmmTemp.CommandText = Sqlt
            CmmTemp.Parameters.AddWithValue("@FechaInicial", LFechaInicial.Text)
            CmmTemp.Parameters.AddWithValue("@FechaFinal", FechaHora(FechaReg))
            CmmTemp.ExecuteNonQuery()
        Catch
            ' The transaction is rolled back and the connection closed before redirecting, so no
            ' partial work from dbo.vxc is kept.
            Ta.Rollback()
            CnTemp.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sqlt))
        End Try
        Try
            ' The commit has its own handler, so a failure there also rolls back and reports the
            ' last SQL text.
            Ta.Commit()
        Catch
            Ta.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + encripta.QuitarCambioDeLinea(Err.Description, Sqlt))
        Finally
            CnTemp.Close()
        End Try

        'mensaje
        Session("mensaje1") = "Depuracion Inicial Terminada"
        ' Success is reported through the same three session message lines that coves.aspx shows
        ' for errors.
        Session("mensaje2") = ""
        Session("mensaje3") = " "
        Response.Redirect("/covesR/coves.aspx?mensaje=1")
    End Sub
End Class
