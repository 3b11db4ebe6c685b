' Names the Decision book and its header table, and holds no query logic.
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects

Namespace DataLayer

    Public Class CLS_DecisionDAL

        Public Const BookName = "Decision"
        Public Const HeaderTableName = "Decision"

    End Class

End Namespace
