' Exposes the Monedas book name and header table name as constants.
Imports System

Namespace DataLayer

    Public Class CLS_MonedasDAL
        Public Const BookName As String = "Monedas"
        Public Const HeaderTableName As String = "Monedas"
    End Class

End Namespace
