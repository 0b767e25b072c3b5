Partial Module Principal

    ''' <summary>
    ''' What Funcion.Entrar_OpciondeMenu answers for a user and a module: the user's level, or
    ''' NoPermisos when the user may not open the module.
    ''' </summary>
    Public Enum Usuario_CAT
        NoPermisos = 0
        Administrador = 1
        Supervisor = 2
        Operador = 3
    End Enum

End Module
