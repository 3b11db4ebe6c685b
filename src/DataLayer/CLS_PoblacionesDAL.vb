' Exposes the Poblaciones book name and header table name as constants.
Imports System

Namespace DataLayer

    Public Class CLS_PoblacionesDAL
        Public Const BookName As String = "Poblaciones"
        Public Const HeaderTableName As String = "Poblaciones"
    End Class

End Namespace
