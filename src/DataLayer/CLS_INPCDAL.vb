' Exposes the INPC book name and its header table name as constants.
Imports System
Imports LORVAVEX.PROCNASA.DataAccess

Namespace DataLayer

    Public Class CLS_INPCDAL
        Public Const BookName As String = "INPC"
        Public Const HeaderTableName As String = "INPC"
    End Class

End Namespace
