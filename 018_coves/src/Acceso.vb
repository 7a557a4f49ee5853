' What AccesoCoves.Permiso returns: 0 the database could not be reached, -1 the user lacks the
' option, 1 the user holds it.
Public Enum Acceso
    SinPermiso = 0
    Denegado = -1
    Permitido = 1
End Enum
