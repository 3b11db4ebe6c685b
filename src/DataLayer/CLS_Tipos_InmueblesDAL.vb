' Holds the name of the Tipos_Inmuebles book and of its header table as public constants, both the
' same text, so other code can refer to that book by one shared value.
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.SQLDocEngine

Namespace DataLayer
    Public Class CLS_Tipos_InmueblesDAL

#Region "Global"

        Public Const BookName As String = "Tipos_Inmuebles"
        Public Const HeaderTableName As String = "Tipos_Inmuebles"

#End Region


    End Class
End Namespace
