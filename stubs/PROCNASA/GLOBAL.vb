' Stand-in for the maker's framework (LORVAVEX.PROCNASA): the program's globals. The program that
' uses the library sets CONFIG and gUsuario.

Namespace LORVAVEX.PROCNASA

    Public NotInheritable Class [GLOBAL]
        Public Shared Property CONFIG As CLS_Config
        Public Shared Property gUsuario As CLS_Usuario
    End Class

    Public Class CLS_Config
        Public Property SystemConnectionString As String
    End Class

    Public Class CLS_Usuario
        Public Property Iniciales As String
    End Class

End Namespace
