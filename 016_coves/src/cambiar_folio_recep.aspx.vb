Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Math
''' <summary>
''' Lets a user holding privilege 91 reset the reception folio number. On the first load it reads
''' the highest NumRecepcion in TRecepcion, shows it, and offers the next number, which also becomes
''' the validator's minimum. The change button stores the chosen number in session and asks the
''' browser for confirmation through the hid_f hidden field. The confirming postback reaches
''' Page_Load, which calls CambiaFolio. That method deletes every TRecepcion row, inserts one
''' placeholder row carrying the chosen number, and then refreshes the displayed values.
''' </summary>
Public Class cambiar_folio_recep
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
        ' Tying view state to the session ID makes view state posted under another session fail
        ' validation.
        ViewStateUserKey = Session.SessionID
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Session.Item("Action") = "/covesR/gasolinera/excluirmovimientos/excluir_movimientos.aspx?algo=0"

        ' Bandera "1" means login credentials arrive in the request. ValidarUsuarioCOVES fills
        ' NumUsuarioCOVES and SobreNombre, which become the session identity.
        If Request("Bandera") = "1" Then
            Dim ACC As New AccesoCoves
            ACC.ValidarUsuarioCOVES(Application("Conexion"), Request("CSobreNombre"), Request("CClave"), Request("NumEs"))

            'CREO SESSIONES
            Session.Item("Usuario_COVES") = ACC.NumUsuarioCOVES
            Session.Item("SobreNombre") = ACC.SobreNombre
            Session.Item("NumEs") = Request("NumEs")
            LUsuario.Text = Session.Item("SobreNombre")
        End If

        ' A missing or non-numeric user number, for example after the session expires, sends the
        ' user back to the login page before any database work.
        If Not IsNumeric(Session.Item("Usuario_COVES")) Then
            Response.Redirect("/covesR/coves.aspx?session=1")
        End If

        LUsuario.Text = Session.Item("SobreNombre")
        Dim ACCP As New AccesoCoves
        Dim Bloqueado As Integer

        ' Permiso checks privilege 91. A result of 0 is treated as a database failure, -1 as
        ' access denied, and 1 falls through to the page logic.
        Bloqueado = ACCP.Permiso(Application("Conexion"), Session.Item("Usuario_COVES"), 91)

        ' Redirecciona en caso de que No tenga permisos o no hay session
        Select Case Bloqueado
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session.Item("mensaje1") = "Usuario no tiene Privilegios"
                Session.Item("mensaje2") = "Privilegio Denegado: Cambiar Numero de Folio en Recepciones"
                Session.Item("mensaje3") = "Opcion: Configuracion de estacion"
                Response.Redirect("/covesR/coves.aspx?mensaje=1")
            Case 1
        End Select
        Dim Con As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Reader As SqlDataReader = Nothing

        Dim Cad As String
        Dim ConS As String = Application.Item("Conexion")
        Cad = ""
        ' The current maximum is read only on the first request. Postbacks either do nothing or
        ' perform the folio change.
        If Me.Page.IsPostBack = False Then
            Try
                Con = New SqlConnection(ConS)
                Con.Open()
                Cmd.Connection = Con
            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try

                Cad = "Select Maximo = Isnull(Max(NumRecepcion), 0) From TRecepcion "
                Cmd.CommandText = Cad
                Reader = Cmd.ExecuteReader()
                Reader.Read()

                ' With a current maximum of 150, the textbox gets 151, the label shows "150" and
                ' the validator minimum is 151. On an empty table Isnull yields 0, so the
                ' suggestion is 1. The upper bound 2147483647 is the largest Int32.
                CNumMov.Text = Reader.Item("Maximo") + 1
                LFolioActual.Text = FormatNumber(Reader.Item("Maximo"), 0)

                RangeValidator1.MinimumValue = Reader.Item("Maximo") + 1
                RangeValidator1.ErrorMessage = "El Numero de Folio se puede Ajustar entre " & (Reader.Item("Maximo") + 1).ToString & " y 2147483647"
                Reader.Close()

            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, Cad))
            Finally
                Con.Close()
            End Try
            Mensaje.alert("¡¡¡ADVERTENCIA¡¡¡\n\n\nCambiar Numero de Folio en Recepciones, afectara considerablemente en su Base de Datos")
        Else
            ' Both conditions are needed. The confirmation sets hid_f to "1", and CambiaFolio
            ' removes the session value, so a repeated postback that still carries hid_f "1" does
            ' not run the change again.
            If Request.Form("hid_f") = "1" AndAlso Session.Item("NumRecepcionCAMBIAR_FOLIO") IsNot Nothing Then
                Dim algo As String = Request.Form("hid_f").Replace("1", "0")
                CambiaFolio()
            End If
        End If
    End Sub

    Private Sub BtnCambiarFolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCambiarFolio.Click
        ' The number is kept in session because the actual change happens on the later
        ' confirmation postback, not in this click.
        Session.Item("NumRecepcionCAMBIAR_FOLIO") = CNumMov.Text
        Mensaje.confirm("¡¡¡ADVERTENCIA¡¡¡\n\n\nEstas Seguro de Cambiar el Numero de Folio?\nEsto Implica ELIMINAR todas las Recepciones en la Base de Datos y una Vez cambiado no podra regresarse", "hid_f")
    End Sub

    Protected Sub CambiaFolio()
        Dim Con As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Reader As SqlDataReader = Nothing

        Dim Cad As String
        Dim ConS As String = Application.Item("Conexion")
        Cad = ""
        Try
            Con = New SqlConnection(ConS)
            Con.Open()
            Cmd.Connection = Con
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim tran As SqlTransaction = Nothing
        Try
            ' The delete and the insert share one transaction. If either step fails, the redirect
            ' happens before Commit, and closing the connection rolls the transaction back, so the
            ' table is not left empty.
            tran = Con.BeginTransaction()
            Cmd.Transaction = tran
            Cad = "Delete TRecepcion"
            Cmd.CommandText = Cad
            Cmd.ExecuteNonQuery()

        Catch
            Con.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, Cad))
        End Try
        Try
            ' IDENTITY_INSERT allows an explicit value in the NumRecepcion identity column. The
            ' row with NumTanque 0 and TipoRegistro '0X' exists only to hold the new folio, so
            ' TRecepcion's maximum becomes the chosen number.
            Cad = "SET IDENTITY_INSERT dbo.TRecepcion ON Insert Into TRecepcion (NumEs, NumRecepcion, NumTanque, TipoRegistro) Values (@NumEs, @NumRecepcion, 0, '0X') SET IDENTITY_INSERT dbo.TRecepcion OFF"
            Cmd.CommandText = Cad
            Cmd.Parameters.AddWithValue("@NumEs", Session("NumEs").ToString)
            Cmd.Parameters.AddWithValue("@NumRecepcion", Session("NumRecepcionCAMBIAR_FOLIO").ToString)
            ' The session value is removed before execution, so even a failed attempt needs a new
            ' click and confirmation.
            Session.Remove("NumRecepcionCAMBIAR_FOLIO")
            Cmd.ExecuteNonQuery()
            tran.Commit()
            ' After the commit the command is detached from the finished transaction so it can run
            ' the follow-up query on the same connection.
            Cmd.Transaction = Nothing
        Catch
            Con.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, Cad))
        End Try
        Try

            Cad = "Select Maximo = Isnull(Max(NumRecepcion), 0) From TRecepcion "
            Cmd.CommandText = Cad
            Reader = Cmd.ExecuteReader()
            Reader.Read()

            ' After a successful change the maximum is the chosen number: choosing 5000 shows
            ' "5,000" and suggests 5001.
            CNumMov.Text = Reader.Item("Maximo") + 1
            LFolioActual.Text = FormatNumber(Reader.Item("Maximo"), 0)

            RangeValidator1.MinimumValue = Reader.Item("Maximo") + 1
            RangeValidator1.ErrorMessage = "El Numero de Folio se puede Ajustar entre " & (Reader.Item("Maximo") + 1).ToString & " y 2147483647"
            Reader.Close()

        Catch
            '9-Jun-2006
            'No quiten mi error, lo cual borra el Delete
            'Como ya se encontrado error del Server, ya borraron cosas y no pueden reversarse

        Finally
            ' The connection is closed whether or not the refresh query succeeds. The change
            ' itself was already committed by then.
            Con.Close()
        End Try
    End Sub

    Private Sub BtnSakir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSakir.Click
        Response.Redirect("/covesR/coves.aspx")
    End Sub

    Private Sub LinkFolioMovimientos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkFolioMovimientos.Click
        Response.Redirect("/covesR/gasolinera/cambiarfolio/cambiar_folio.aspx")
    End Sub
End Class
