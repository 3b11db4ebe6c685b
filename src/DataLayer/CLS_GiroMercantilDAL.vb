' Names the GiroMercantil book and its header table, and holds no query logic.
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects

Namespace DataLayer

    Public Class CLS_GiroMercantilDAL

        Public Const BookName = "GiroMercantil"
        Public Const HeaderTableName = "GiroMercantil"

    End Class

End Namespace
