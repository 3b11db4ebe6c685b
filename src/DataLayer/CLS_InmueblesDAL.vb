' Lists the Inmuebles book. The header table that the book info names is queried for NUM_DOC (cast
' to int), Descripcion and Clave_Inmobiliaria on every row with a positive num_doc. The result is
' returned as a DataTable typed as Object, and errors are rethrown wrapped with a CargaInmuebles
' prefix.
Imports Microsoft.VisualBasic
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer


Namespace DataLayer

    Public Class CLS_InmueblesDAL
        Public Const BookName As String = "Inmuebles"
        Public Const HeaderTableName As String = "Inmuebles"

        Public Function CargaInmuebles() As Object
            Dim oData As Object = Nothing

            Try

                Dim BookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = New CLS_Book().GetBook(BookName)

                Dim Sql As New System.Text.StringBuilder
                ' Clave_Inmobiliaria is returned with each row, so callers can relate a property
                ' to the real-estate company records of the Inmobiliarias book.
                Sql.AppendFormat("SELECT CONVERT(int, NUM_DOC) NUM_DOC, Descripcion, Clave_Inmobiliaria FROM {0} {1}", BookInfo.HeaderTableName, vbCrLf)
                Sql.AppendFormat("WHERE num_doc > 0 {0}", vbCrLf)

                oData = SqlHelper.ExecuteDatatable(Sql.ToString, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

            Catch ex As Exception

                Throw New Exception(String.Format("CargaInmuebles: {0}", ex.Message), ex)

            End Try
            Return oData
        End Function

    End Class

End Namespace
