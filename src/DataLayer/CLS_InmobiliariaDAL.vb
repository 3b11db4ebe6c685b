' Reads records of the Inmobiliarias book. Each method resolves the book through CLS_Book.GetBook,
' builds a SELECT on the header table that the book info names, and runs it with SqlHelper on the
' system connection string. CargaInmobiliarias returns a DataTable, typed as Object, of ids and
' names. consultarInmobiliaria copies the one row for a given NUM_DOC into a CLS_InmobiliariaInfo.
' Any failure is rethrown as a new exception with a text prefix, and the original is kept as the
' inner exception.
Imports System
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports Microsoft.VisualBasic


Namespace DataLayer

    Public Class CLS_InmobiliariaDAL
        Public Const BookName As String = "Inmobiliarias"
        Public Const HeaderTableName As String = "Inmobiliarias"

        Public Function CargaInmobiliarias() As Object
            Dim oData As Object = Nothing

            Try

                ' The table name is taken from the book info at run time, not from the
                ' HeaderTableName constant, so the query follows whatever table the book is mapped
                ' to.
                Dim BookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = New CLS_Book().GetBook(BookName)

                Dim Sql As New System.Text.StringBuilder
                ' NUM_DOC is cast to int so the id column comes back as an integer; the WHERE on
                ' the next line drops rows whose num_doc is zero or negative.
                Sql.AppendFormat("SELECT CONVERT(int, NUM_DOC) NUM_DOC, Nombre FROM {0} {1}", BookInfo.HeaderTableName, vbCrLf)
                Sql.AppendFormat("WHERE num_doc > 0 {0}", vbCrLf)

                oData = SqlHelper.ExecuteDatatable(Sql.ToString, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

            Catch ex As Exception

                Throw New Exception(String.Format("CargaEmpresas: {0}", ex.Message), ex)

            End Try
            Return oData
        End Function

        Public Function consultarInmobiliaria(ByVal K_Inmobiliaria As Integer) As CLS_InmobiliariaInfo
            Dim oData As CLS_InmobiliariaInfo = Nothing

            Try

                Dim BookInfo As CoreFoundation.eBook.EntityObjects.CLS_BookInfo = New CLS_Book().GetBook(BookName)

                Dim Sql As New System.Text.StringBuilder
                Sql.AppendFormat("SELECT * FROM {0} {1}", BookInfo.HeaderTableName, vbCrLf)
                ' K_Inmobiliaria is an Integer, so it is written into the SQL as a plain numeric
                ' literal.
                Sql.AppendFormat("WHERE NUM_DOC = {0} {1}", K_Inmobiliaria, vbCrLf)

                Dim dt As DataTable = SqlHelper.ExecuteDatatable(Sql.ToString, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

                Dim Info As New CLS_InmobiliariaInfo
                With dt
                    ' Id is filled from the argument, not read from the row.
                    Info.Id = K_Inmobiliaria
                    ' Only the first row is read. If no row matches, Rows(0) throws, and that
                    ' error is wrapped by the Catch below.
                    Info.Clave = .Rows(0)("Clave")
                    Info.Nombre = .Rows(0)("Nombre")
                    Info.Abreviacion = .Rows(0)("Abreviacion")
                    Info.Calle = .Rows(0)("Calle")
                    Info.Numero = .Rows(0)("Numero")
                    Info.Colonia = .Rows(0)("Colonia")
                    Info.RFC = .Rows(0)("RFC")
                    Info.Telefono = .Rows(0)("Telefono")
                    ' Only Apoderado is checked for DBNull here; a null value becomes an empty
                    ' string.
                    Info.Apoderado = IIf(IsDBNull(.Rows(0)("Apoderado")), String.Empty, .Rows(0)("Apoderado"))
                    Info.Web = .Rows(0)("Web")
                    Info.eMinetra = .Rows(0)("eMinetra")
                    Info.pMinetra = .Rows(0)("pMinetra")
                    Info.sMinetra = .Rows(0)("sMinetra")
                    Info.Proyecto = .Rows(0)("Proyecto")
                    Info.Serie = .Rows(0)("Serie")
                End With
                oData = Info

            Catch ex As Exception

                Throw New Exception(String.Format("consultarInmobiliaria: {0}", ex.Message), ex)

            End Try
            Return oData
        End Function
    End Class

End Namespace
