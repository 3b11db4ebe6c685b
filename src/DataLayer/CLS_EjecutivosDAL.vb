' Names the Ejecutivos book and its header table, and holds no query logic.
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects

Namespace DataLayer

    Public Class CLS_EjecutivosDAL

        Public Const BookName = "Ejecutivos"
        Public Const HeaderTableName = "Ejecutivos"

    End Class

End Namespace
