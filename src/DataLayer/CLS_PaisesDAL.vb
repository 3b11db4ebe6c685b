' Exposes the Paises book name and header table name as constants.
Imports System

Namespace DataLayer

    Public Class CLS_PaisesDAL
        Public Const BookName As String = "Paises"
        Public Const HeaderTableName As String = "Paises"
    End Class

End Namespace
