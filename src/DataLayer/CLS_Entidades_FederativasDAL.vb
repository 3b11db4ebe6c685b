' Names the Entidades_Federativas book and its header table, and holds no query logic.
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects

Namespace DataLayer

    Public Class CLS_Entidades_FederativasDAL

        Public Const BookName = "Entidades_Federativas"
        Public Const HeaderTableName = "Entidades_Federativas"

    End Class

End Namespace
