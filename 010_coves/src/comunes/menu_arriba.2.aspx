<%@ Page Language="VB" AutoEventWireup="false" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<%
    Dim Conexion As SqlConnection = Nothing
    Dim Comando As New SqlCommand
    Dim PDR As SqlDataReader = Nothing 'Reader de Permisos de Usuarios
    Dim ConnectionString As String = Application("Conexion")
    Dim Tablas_SQLString As String = ""

    Dim Opcion_11 As Boolean = False, Opcion_12 As Boolean = False, Opcion_13 As Boolean = False, Opcion_14 As Boolean = False
    Dim Opcion_41 As Boolean = False, Opcion_42 As Boolean = False, Opcion_43 As Boolean = False, Opcion_69 As Boolean = False
    Dim Opcion_53 As Boolean = False, Opcion_55 As Boolean = False, Opcion_71 As Boolean = False, Opcion_73 As Boolean = False
    Dim Opcion_51 As Boolean = False, Opcion_91 As Boolean = False, Opcion_120 As Boolean = False, Opcion_101 As Boolean = False
    Dim Opcion_67 As Boolean = False, Opcion_57 As Boolean = False, Opcion_63 As Boolean = False, Opcion_103 As Boolean = False
    Dim Opcion_105 As Boolean = False, Opcion_107 As Boolean = False, Opcion_110 As Boolean = False, Opcion_109 As Boolean = False
    Dim PumpNumberEnabler As Integer


    If IsNumeric(Session("Usuario_COVES")) Then 'Definir las opciones que puede hacer el usuario
        Conexion = New SqlConnection(ConnectionString)
        Conexion.Open()
        Comando.Connection = Conexion
        Tablas_SQLString = "Select Opcion , PumpNumberEnabler=(Select Count(*) From TPosCarga Where PumpNumberEnabler > 0) From TUsuariosCoves left outer join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves = TOpcionesCovesAut.NumUsuarioCoves Where TOpcionesCovesAut.NumUsuarioCoves = @NumUsuarioCoves"
        Comando.CommandText = Tablas_SQLString
        Comando.Parameters.AddWithValue("@NumUsuarioCoves", Session("Usuario_COVES"))
        PDR = Comando.ExecuteReader
        While PDR.Read
            PumpNumberEnabler = CInt(PDR("PumpNumberEnabler"))

            Select Case PDR("opcion")

                Case "11"
                    Opcion_11 = True
                Case "12"
                    Opcion_12 = True
                Case "13"
                    Opcion_13 = True
                Case "14"
                    Opcion_14 = True
                Case "41"
                    Opcion_41 = True
                Case "42"
                    Opcion_42 = True
                Case "43"
                    Opcion_43 = True
                Case "51"
                    Opcion_51 = True
                Case "53"
                    Opcion_53 = True
                Case "55"
                    Opcion_55 = True
                Case "57"
                    Opcion_57 = True
                Case "63"
                    Opcion_63 = True
                Case "67"
                    Opcion_67 = True
                Case "69"
                    Opcion_69 = True
                Case "71"
                    Opcion_71 = True
                Case "73"
                    Opcion_73 = True
                Case "91"
                    Opcion_91 = True
                Case "101"
                    Opcion_101 = True
                Case "103"
                    Opcion_103 = True
                Case "105"
                    Opcion_105 = True
                Case "107"
                    Opcion_107 = True
                Case "109"
                    Opcion_109 = True
                Case "110"
                    Opcion_110 = True
                Case "120" 'Activacion en SQL
                    Opcion_120 = True

            End Select

        End While
        PDR.Close()
        Conexion.Close()
    End If
%>
    <%
        If PumpNumberEnabler = 0 And Opcion_67 Then
    %>
aI("showmenu=Autoservicio;text=Autoservicio;");
<%  End If %>
with(milonic=new menuname("Tanques")){
margin=3;
style=vertStyle;
top="offset=2"
    <%
        If Opcion_103 Then
    %>
aI("text=Existencias;url=/covesR/tanques/existencias/existencia.aspx;");
aI("text=Existencia a una Fecha;url=/covesR/tanques/existencias/existencia_auna_fecha.aspx;");
<%
        End If
        If Opcion_105 Then
%>
aI("text=Recepciones;url=/covesR/tanques/recepciones/recepcion.aspx;");
<%
        End If
%>
aI("text=---------;url=;");
aI("text=Cerrar Session;url=/covesR/coves.aspx?abandon=1;");
aI("text=Salir;url=/covesR/comunes/salir.asp;");
}

with(milonic=new menuname("Reportes")){
margin=3;
style=vertStyle;
top="offset=2";
<%
        If Opcion_57 Then
%>
aI("text=Reportes Generales;url=/covesR/dispensarios/reporte_ventas.aspx;");
<%
        End If
        If Opcion_63 Then
%>
aI("text=Reportes Personalizados;url=/covesR/reportes/reportespersonalizados/reportes_personalizados.aspx;");
<%
        End If
%>
}

with(milonic=new menuname("Servicio a Clientes")){
margin=3;
style=vertStyle;
top="offset=2"
<%
        If Opcion_110 Then
%>
aI("text=Capturar Recepciones;url=/covesR/tanques/adminrecepciones/admin_recep.aspx;");
<%
        End If
        If Opcion_55 Then
%>
aI("text=Cambio de Precios;url=/covesR/gasolinera/cambiosprecio/listar_cambios_precio.aspx;");
<%
        End If
        If Opcion_43 Then
%>
aI("text=Usuarios;url=/covesR/usuarios/listar_usuarios.aspx;");
<%
        End If
        If Opcion_91 Then
%>
aI("text=Registro Bitacora;url=/covesR/gasolinera/registrobitacora/reg_bitacora.aspx;");
<%
        End If
%>
}

with(milonic=new menuname("Supervision")){
margin=3;
style=vertStyle;
top="offset=2"
<%
        If Opcion_109 Then
%>
aI("text=Recepcion Manual;url=/covesR/tanques/adminrecepciones/recepcion_nueva.aspx;");
<%
        End If
        If Opcion_63 Then
%>
aI("text=Reportes Perzonalizados;url=/covesR/reportes/reportespersonalizados/listar_formatos_reportes.aspx;");
<%
        End If
        If Opcion_91 Then
%>
aI("text=bla bla bla;url=/covesR/bla/bla.aspx;");
}
with(milonic=new menuname("Administrador")){
margin=3;
style=vertStyle;
top="offset=2"
<%
        If Opcion_120 Then
%>
aI("text=SQL VELLARO;url=/covesR/gasolinera/activacion/activacion.aspx;");
<%End If%>
aI("showmenu=estacion;text=Estacion de Servicio;");
<%
End If%>
}
with(milonic=new menuname("Consultas")){
margin=3;
style=vertStyle;
top="offset=2"

<%
        If Opcion_107 Then
%>
aI("text=Estado de Dispensarios;url=/covesR/dispensarios/estado_dispensarios.aspx;");
	<%
End If%>
}
