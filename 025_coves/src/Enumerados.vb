' Option codes (TOpcionesCoves.Opcion) that the pages hand to AccesoCoves.Permiso.
Public Class Enumerados
    Public Enum PuedeCavesE
        ' "Editar Usuario" (alta_usuario's denial text): the option that lets a user be modified.
        AltaUsuarios = 42
    End Enum
End Class
