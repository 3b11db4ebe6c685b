' Lists the Tipos_Contratos book by resolving its table through CLS_Book().GetBook and returning
' SqlHelper's DataTable, with any failure rethrown under a message that names the method.
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects
Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.SQLDocEngine

Namespace DataLayer
    Public Class CLS_Tipos_ContratosDAL

#Region "Global"

        Public Const BookName As String = "Tipos_Contratos"
        Public Const HeaderTableName As String = "Tipos_Contratos"
#End Region

        ''' <summary>
        ''' Returns every column of each row with num_doc above 0, so the result's shape follows the
        ''' table. The DataTable comes back typed as Object, and callers must cast it.
        ''' </summary>
        Public Function CargaTiposContrato() As Object
            Dim Retorno As Object = Nothing
            Try
                Dim Book As CLS_BookInfo = New CLS_Book().GetBook(BookName)
                Dim SQL As New StringBuilder
                SQL.AppendFormat("SELECT * FROM {0} {1}", Book.HeaderTableName, vbNewLine)
                SQL.AppendFormat("WHERE num_doc > 0 {0}", vbNewLine)
                Retorno = SqlHelper.ExecuteDatatable(SQL.ToString, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CargaTiposContrato: {0}", ex.Message), ex)
            End Try
            Return Retorno
        End Function
    End Class
End Namespace
