' Names the IndAlertas book and its header table as constants, and holds no query or mapping
' logic.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects


Namespace DataLayer

    Public Class CLS_IndAlertasDAL

        Public Const BookName = "IndAlertas"
        Public Const HeaderTableName = "IndAlertas"

    End Class

End Namespace
