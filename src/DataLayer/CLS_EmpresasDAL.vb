' Reads company records from the eClient book. CargaEmpresas returns a DataTable of NUM_DOC and
' RazonSocial for rows with num_doc > 0, typed as Object, so callers must cast it. consultaEmpresa
' does no SQL of its own and hands the id to the CoreFoundation Client class.
Imports System.Text
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

Namespace DataLayer

    Public Class CLS_EmpresasDAL

        Public Const BookName = "eClient"
        Public Const HeaderTableName = "eClient"

        Public Function CargaEmpresas() As Object

            Dim returnValue As Object = Nothing

            Try
                Dim bookEmpresas As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = New CoreFoundation.eBook.BusinessLayer.CLS_Book().GetBook("eClient")
                Dim strSQL As New StringBuilder
                ' CONVERT makes NUM_DOC an integer column in the returned DataTable, whatever its
                ' stored type.
                strSQL.AppendFormat("SELECT CONVERT(int, NUM_DOC) NUM_DOC, RazonSocial FROM {0} {1}", bookEmpresas.HeaderTableName, vbCrLf)
                strSQL.AppendFormat("WHERE num_doc > 0 {0}", vbCrLf)
                returnValue = SqlHelper.ExecuteDatatable(strSQL.ToString, [GLOBAL].CONFIG.SystemConnectionString)

            Catch ex As Exception
                ' Failures are rethrown with the method name as a prefix, and the original
                ' exception is kept as InnerException.
                Dim message As String = String.Format("CargaEmpresas: {0}", ex.Message)
                Throw New Exception(message, ex)
            End Try

            Return returnValue

        End Function

        ''' <summary>
        ''' The caller gets whatever GetClient returns.
        ''' </summary>
        Public Function consultaEmpresa(ByVal ClienteId As Long) As CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_ClientInfo

            Dim empresas As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.Client
            Return empresas.GetClient(ClienteId)
        End Function

    End Class

End Namespace
