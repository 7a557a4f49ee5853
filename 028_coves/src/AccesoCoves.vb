Imports System
Imports System.Data.SqlClient

''' <summary>
''' Holds the outcome of the last ValidarUsuarioCOVES call in the three fields below, which callers
''' read through the properties afterwards; -1 in the numeric fields and "-1" in the name mark a
''' failed connection or a denied login.
''' </summary>
Public Class AccesoCoves

#Region "Cosas BD"
    Private NumUsu As Integer
    Public Property NumUsuarioCOVES() As Integer
        Get
            NumUsuarioCOVES = NumUsu
        End Get
        Set(ByVal value As Integer)
            NumUsu = value
        End Set
    End Property

    Private SobreN As String
    Public Property SobreNombre() As String
        Get
            SobreNombre = SobreN
        End Get
        Set(ByVal value As String)
            SobreN = value
        End Set
    End Property

    Private TipoUsu As Integer
    Public Property TipoUsuarioCOVES() As Integer
        Get
            TipoUsuarioCOVES = TipoUsu
        End Get
        Set(ByVal value As Integer)
            TipoUsu = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Looks the user up by name and encrypted password, and on a match fills the fields and builds
    ''' the log text. When nothing matches, it checks for an 'Administrador' row. If that row is
    ''' missing too, it inserts two default users and leaves the fields and the log text as they
    ''' were. Every path that reached the database then writes one TBitacoraCoves row.
    ''' </summary>
    Public Sub ValidarUsuarioCOVES(ByVal SQLserver As String, ByVal SobreNombre As String, ByVal Clave As String, ByVal NumEs As Integer)
        Dim SQLquery As String = ""
        Dim BDCoves As SqlConnection = Nothing
        Dim Comando As SqlCommand
        Dim ValoresEncontrados As SqlDataReader = Nothing
        Dim Bitacora As String = ""

        Comando = New SqlClient.SqlCommand

        Try
            BDCoves = New SqlClient.SqlConnection(SQLserver)
            BDCoves.Open()
            Comando.Connection = BDCoves

        Catch ex As System.Exception
            ' A connection failure sets the denial values and returns before any log row is
            ' written.
            NumUsu = -1
            SobreN = "-1"
            TipoUsu = -1
            Return
        End Try

        Try
            SQLquery = "Select NumUsuarioCOVES, SobreNombre, TipoUsuarioCoves From TUsuariosCoves Where SobreNombre = @SobreNombre and Clave = @Clave"
            Comando.CommandText = SQLquery
            ' The same command object is reused for every query below, so parameters from earlier
            ' runs must be cleared.
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@SobreNombre", SobreNombre)
            ' Clave holds passwords in the form produced by encripta.encriptar, so the typed
            ' password is encrypted the same way before the comparison.
            Comando.Parameters.AddWithValue("@Clave", encripta.encriptar(Clave))
            ValoresEncontrados = Comando.ExecuteReader()
            ' The result of Read is not checked. With no matching row, reading a column throws and
            ' control moves to the Catch, so that exception is how a wrong name or password is
            ' detected.
            ValoresEncontrados.Read()
            NumUsu = ValoresEncontrados("NumUsuarioCOVES")
            SobreN = ValoresEncontrados("SobreNombre")
            TipoUsu = ValoresEncontrados("TipoUsuarioCoves")
            Bitacora = " Acceso Sistema Coves: " & NumUsu.ToString & " " & SobreN
        Catch
            'Se verifica que exista el usuario Administrador
            Try
                ' Without multiple active result sets, a connection allows only one open reader,
                ' so it is closed before the command runs again.
                If ValoresEncontrados IsNot Nothing Then ValoresEncontrados.Close()
                SQLquery = "Select SobreNombre From TUsuariosCoves Where SobreNombre = 'Administrador'"
                Comando.CommandText = SQLquery
                Comando.Parameters.Clear()
                ValoresEncontrados = Comando.ExecuteReader()
                ValoresEncontrados.Read()
                ' This read only tests that the row exists. When there is no Administrador row it
                ' throws into the inner Catch; the value put in SQLquery is replaced before it is
                ' used again.
                SQLquery = ValoresEncontrados("SobreNombre")
                NumUsu = -1
                SobreN = "-1"
                TipoUsu = -1
                ' Logs the name the caller typed, because SobreN now holds "-1".
                Bitacora = " Acceso DENEGADO Sistema Coves: " & SobreNombre
            Catch
                If ValoresEncontrados IsNot Nothing Then ValoresEncontrados.Close()
                ' Seeds an Administrador user with type 0 and a second user with type 3. Their
                ' passwords are encrypted with encripta.encriptar so a later ValidarUsuarioCOVES
                ' call can match them. The login that triggered this is not retried.
                SQLquery = "Insert Into TUsuariosCoves (Nombre, SobreNombre, Clave, TipoUsuarioCOVES) Values ('Administrador COVES', 'Administrador', '" & encripta.encriptar("ADMIN_PASSWORD_PLACEHOLDER") & "', 0)"
                Comando.CommandText = SQLquery
                Comando.ExecuteNonQuery()
                SQLquery = "Insert Into TUsuariosCoves (Nombre, SobreNombre, Clave, TipoUsuarioCOVES) Values ('SAT', 'SAT', '" & encripta.encriptar("SAT_PASSWORD_PLACEHOLDER") & "', 3)"
                Comando.CommandText = SQLquery
                Comando.ExecuteNonQuery()
            End Try
        Finally
            ' Closing here frees the connection's single reader slot for the log insert that
            ' follows.
            If ValoresEncontrados IsNot Nothing Then ValoresEncontrados.Close()
        End Try

        'Bitacora de acceso al sistema
        Try
            ' Runs for both granted and denied logins; a denial is logged with NumUsuarioCoves -1.
            ' Errors from this insert are ignored.
            SQLquery = "Insert Into TBitacoraCoves (NumUsuarioCoves, NumEs, Descripcion) Values (@NumUsuarioCoves, @NumEs, @Descripcion)"
            Comando.CommandText = SQLquery
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuarioCoves", NumUsu)
            Comando.Parameters.AddWithValue("@NumEs", NumEs)
            Comando.Parameters.AddWithValue("@Descripcion", Bitacora)
            Comando.ExecuteNonQuery()
        Catch

        Finally
            ' The Finally releases the connection even when the log insert fails.
            BDCoves.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Appends Version to TVersiones when the table is empty or when the row with the latest
    ''' fechaAplicacion holds a different value. For example, if the latest row holds 1.2, passing
    ''' 1.3 inserts a row and passing 1.2 does nothing. Connection and query errors are ignored
    ''' without notice.
    ''' </summary>
    Public Sub VerificarVersionCoves(ByVal SQLserver As String, ByVal Version As String)
        Dim SQLquery As String = ""
        Dim BDCoves As SqlConnection = Nothing
        Dim Comando As SqlCommand

        Comando = New SqlClient.SqlCommand

        Try
            BDCoves = New SqlClient.SqlConnection(SQLserver)
            BDCoves.Open()
            Comando.Connection = BDCoves

        Catch ex As System.Exception
            Return
        End Try

        Try
            ' Both statements run as one batch in a single ExecuteNonQuery, so the read and the
            ' conditional insert share the @Version parameter.
            SQLquery = "declare @versionR char(20) select top 1 @versionR=SistemaCoves from tversiones order by fechaAplicacion desc " & vbTab & _
            "if  (@versionR is null) or (@versionR<>@Version) insert into TVersiones (SistemaCoves) values (@Version)"
            Comando.CommandText = SQLquery
            Comando.Parameters.AddWithValue("@Version", Version)
            Comando.ExecuteNonQuery()
        Catch

        Finally
            BDCoves.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the database cannot be opened, -1 when no TOpcionesCovesAut row links the
    ''' user to Opcion, and 1 when one does. For example, user 5 and option 12 filter on Opcion=12
    ''' and NumUsuarioCoves = 5.
    ''' </summary>
    Public Function Permiso(ByVal SQLserver As String, ByVal NumUsuarioCoves As Integer, ByVal Opcion As Integer) As Integer
        Dim BDCoves As SqlConnection = Nothing
        Dim Comando As SqlCommand
        Dim SQLquery As String = ""
        Dim Contador As SqlDataReader
        Dim Numero As Integer

        Try
            BDCoves = New SqlClient.SqlConnection(SQLserver)
            BDCoves.Open()
        Catch
            Return 0
        End Try

        Comando = New SqlClient.SqlCommand
        Comando.Connection = BDCoves

        SQLquery = "Select TUsuariosCoves.NumUsuarioCoves From TUsuariosCoves Join TOpcionesCovesAut on TUsuariosCoves.NumUsuarioCoves=TOpcionesCovesAut.NumUsuarioCoves Where Opcion=" & Opcion.ToString & " and TUsuariosCoves.NumUsuarioCoves = " & NumUsuarioCoves.ToString
        Comando.CommandText = SQLquery

        Try
            Contador = Comando.ExecuteReader
            Contador.Read()
            ' Read is unchecked here too: with no row, reading the column throws, and the Catch
            ' reports -1.
            Numero = Contador("NumUsuarioCoves")
        Catch
            ' The Finally closes the connection before this Return, and before the final Return 1,
            ' takes effect.
            Return -1
        Finally
            BDCoves.Close()
        End Try

        'Si no hubo error se manda el valor de uno
        Return 1

    End Function


End Class
