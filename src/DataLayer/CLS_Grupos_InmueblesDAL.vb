' Names the Grupos_Inmuebles book and its header table, and holds no query logic.
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects

Namespace DataLayer

    Public Class CLS_Grupos_InmueblesDAL

        Public Const BookName = "Grupos_Inmuebles"
        Public Const HeaderTableName = "Grupos_Inmuebles"

    End Class

End Namespace
