' Lists the Usos_Inmuebles book by resolving its table through CLS_Book().GetBook and returning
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
    Public Class CLS_Usos_InmueblesDAL

#Region "Global"

        Public Const BookName As String = "Usos_Inmuebles"
        Public Const HeaderTableName As String = "Usos_Inmuebles"

#End Region

        ''' <summary>
        ''' Returns NUM_DOC cast to int and the Uso column for every row with num_doc above 0.
        ''' Unlike the other list methods, the result is typed as DataTable rather than Object.
        ''' </summary>
        Public Function CargaUsosInmuebles() As DataTable
            Dim Retorno As DataTable = Nothing
            Try
                Dim Book As CLS_BookInfo = New CLS_Book().GetBook(BookName)
                Dim SQL As New StringBuilder
                SQL.AppendFormat("SELECT CONVERT(int, NUM_DOC) NUM_DOC, Uso FROM {0} {1}", Book.HeaderTableName, vbNewLine)
                SQL.AppendFormat("WHERE num_doc > 0 {0}", vbNewLine)
                Retorno = SqlHelper.ExecuteDatatable(SQL.ToString, CONFIG.SystemConnectionString)
            Catch ex As Exception
                ' The original exception stays as InnerException, and the prefix names the failing
                ' query.
                Throw New Exception(String.Format("CargaUsosInmuebles: {0}", ex.Message), ex)
            End Try
            Return Retorno
        End Function


    End Class
End Namespace
