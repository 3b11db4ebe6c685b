' Reads the Inst_Monetario book. The three Carga methods use the same SELECT of NUM_DOC (cast to
' int), Descripcion and ClaveSAT and differ only in their WHERE filter: all rows with positive
' num_doc, those flagged PUE = 1, or those flagged PPD = 1. Each returns a DataTable typed as
' Object. consultarInstrumento_Monetario loads the full row for one NUM_DOC into a
' CLS_Instrumento_MonetarioInfo. Every method resolves the header table through CLS_Book.GetBook
' first and wraps any failure in a new exception that keeps the original as its inner exception.
Imports System
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace DataLayer

    Public Class CLS_Instrumento_MonetarioDAL
        Public Const BookName As String = "Inst_Monetario"
        Public Const HeaderTableName As String = "Inst_Monetario"

        Public Function CargaInstrumentos_Monetarios() As Object
            Dim oData As Object = Nothing

            Try

                ' The header table comes from the book info, so all four queries follow the book's
                ' current mapping.
                Dim BookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = New CLS_Book().GetBook(BookName)

                Dim Sql As New System.Text.StringBuilder
                Sql.AppendFormat("SELECT CONVERT(int, NUM_DOC) NUM_DOC, Descripcion, ClaveSAT FROM {0} {1}", BookInfo.HeaderTableName, vbCrLf)
                Sql.AppendFormat("WHERE num_doc > 0 {0}", vbCrLf)

                oData = SqlHelper.ExecuteDatatable(Sql.ToString, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

            Catch ex As Exception

                Throw New Exception(String.Format("CargaInstrumentosMonetarios: {0}", ex.Message), ex)

            End Try
            Return oData
        End Function

        Public Function CargaInstrumentos_MonetariosPUE() As Object
            Dim oData As Object = Nothing

            Try

                Dim BookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = New CLS_Book().GetBook(BookName)

                Dim Sql As New System.Text.StringBuilder
                Sql.AppendFormat("SELECT CONVERT(int, NUM_DOC) NUM_DOC, Descripcion, ClaveSAT FROM {0} {1}", BookInfo.HeaderTableName, vbCrLf)
                ' Narrows the list to instruments whose PUE column equals 1; the same rows must
                ' also have num_doc > 0.
                Sql.AppendFormat("WHERE num_doc > 0 and PUE = 1 {0}", vbCrLf)

                oData = SqlHelper.ExecuteDatatable(Sql.ToString, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

            Catch ex As Exception

                Throw New Exception(String.Format("CargaInstrumentos_MonetariosPUE: {0}", ex.Message), ex)

            End Try
            Return oData
        End Function

        Public Function CargaInstrumentos_MonetariosPPD() As Object
            Dim oData As Object = Nothing

            Try

                Dim BookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = New CLS_Book().GetBook(BookName)

                Dim Sql As New System.Text.StringBuilder
                Sql.AppendFormat("SELECT CONVERT(int, NUM_DOC) NUM_DOC, Descripcion, ClaveSAT FROM {0} {1}", BookInfo.HeaderTableName, vbCrLf)
                ' Same list as the PUE variant, but filtered on the PPD column instead.
                Sql.AppendFormat("WHERE num_doc > 0 and PPD = 1 {0}", vbCrLf)

                oData = SqlHelper.ExecuteDatatable(Sql.ToString, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

            Catch ex As Exception

                Throw New Exception(String.Format("CargaInstrumentos_MonetariosPPD: {0}", ex.Message), ex)

            End Try
            Return oData
        End Function

        Public Function consultarInstrumento_Monetario(ByVal K_Instrumento_Monetario As Integer) As CLS_Instrumento_MonetarioInfo
            Dim oData As CLS_Instrumento_MonetarioInfo = Nothing

            Try

                Dim BookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = New CLS_Book().GetBook(BookName)

                Dim Sql As New System.Text.StringBuilder
                Sql.AppendFormat("SELECT * FROM {0} {1}", BookInfo.HeaderTableName, vbCrLf)
                ' The Integer key is formatted straight into the SQL as a numeric literal.
                Sql.AppendFormat("WHERE NUM_DOC = {0} {1}", K_Instrumento_Monetario, vbCrLf)

                Dim dt As DataTable = SqlHelper.ExecuteDatatable(Sql.ToString, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

                ' Rows(0) below assumes a match. If the query returns no rows, it throws, and the
                ' Catch wraps that error.
                Dim Info As New CLS_Instrumento_MonetarioInfo
                With dt
                    ' Id is taken from the argument, not from the row.
                    Info.Id = K_Instrumento_Monetario
                    ' ToString.Trim turns DBNull into an empty string and strips padding from each
                    ' column, so no field here is left null.
                    Info.Descripcion = .Rows(0)("Descripcion").ToString.Trim
                    Info.Observaciones1 = .Rows(0)("Observaciones1").ToString.Trim
                    Info.Observaciones2 = .Rows(0)("Observaciones2").ToString.Trim
                    Info.Observaciones3 = .Rows(0)("Observaciones3").ToString.Trim
                    Info.Observaciones4 = .Rows(0)("Observaciones4").ToString.Trim
                    Info.Tipo = .Rows(0)("Tipo").ToString.Trim
                    Info.Clave = .Rows(0)("Clave").ToString.Trim
                    Info.ClaveSAT = .Rows(0)("ClaveSAT").ToString.Trim
                End With
                oData = Info

            Catch ex As Exception

                Throw New Exception(String.Format("consultarInstrumento_Monetario: {0}", ex.Message), ex)

            End Try
            Return oData
        End Function

    End Class

End Namespace
