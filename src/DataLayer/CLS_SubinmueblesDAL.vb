' Reads the Subinmuebles book from the system database in three ways: a short list of all rows, a
' list filtered by contract availability, and one full record mapped into a CLS_SubinmueblesInfo.
' The two list methods resolve the table through CLS_Book().GetBook and return SqlHelper's
' DataTable as is, wrapping any failure in an exception prefixed with the method name. The single
' lookup resolves the table through CLS_MAESTRA instead, runs select *, and passes the first row
' to the DataRow overload, which copies each column into the entity.
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects
Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.SQLDocEngine

Namespace DataLayer
    Public Class CLS_SubinmueblesDAL

#Region "Global"

        ''' <summary>
        ''' Key for both the book lookup and the master-table lookup; the queries below use the
        ''' table name those lookups return.
        ''' </summary>
        Public Const BookName As String = "Subinmuebles"
        Public Const HeaderTableName As String = "Subinmuebles"

#End Region


        ''' <summary>
        ''' Returns a DataTable, typed as Object, holding NUM_DOC cast to int plus three columns for
        ''' every row with num_doc above 0. These columns are too few for the DataRow overload of
        ''' GetSubInmueble.
        ''' </summary>
        Public Function CargaSubInmuebles() As Object
            Dim Retorno As Object = Nothing
            Try
                Dim Book As CLS_BookInfo = New CLS_Book().GetBook(BookName)
                Dim SQL As New StringBuilder
                ' The trailing vbNewLine keeps the table name apart from the WHERE clause appended
                ' next.
                SQL.AppendFormat("SELECT CONVERT(int, NUM_DOC) NUM_DOC, Descripcion, Clave_Inmobiliaria, OcupacionMultiple FROM {0} {1}", Book.HeaderTableName, vbNewLine)
                SQL.AppendFormat("WHERE num_doc > 0 {0}", vbNewLine)
                Retorno = SqlHelper.ExecuteDatatable(SQL.ToString, CONFIG.SystemConnectionString)
            Catch ex As Exception
                ' The original exception stays as InnerException, and the prefix names the query
                ' that failed.
                Throw New Exception(String.Format("CargaSubInmuebles: {0}", ex.Message), ex)
            End Try
            Return Retorno
        End Function

        ''' <summary>
        ''' Lists the subinmuebles a contract may take: rows with multiple occupancy, with no
        ''' contract (null or 0), already on ContratoActual, or equal to SubInmuebleBase. Example:
        ''' with ContratoActual 7 and SubInmuebleBase 3, row 4 on contract 5 with OcupacionMultiple
        ''' 0 is dropped, while row 3 stays even though contract 5 holds it.
        ''' </summary>
        Public Function CargaSubInmueblesSinAsignar(ContratoActual As Integer, SubInmuebleBase As Integer) As Object
            Dim Retorno As Object = Nothing
            Try
                Dim Book As CLS_BookInfo = New CLS_Book().GetBook(BookName)
                Dim SQL As New StringBuilder
                SQL.AppendFormat("SELECT CONVERT(int, NUM_DOC) NUM_DOC, Descripcion, Clave_Inmobiliaria, OcupacionMultiple FROM {0} {1}", Book.HeaderTableName, vbNewLine)
                ' {0} is the newline, {1} the contract and {2} the base row. A 0 for either
                ' argument adds no rows, since unassigned rows already match and num_doc > 0
                ' excludes 0.
                SQL.AppendFormat("WHERE num_doc > 0 and (OcupacionMultiple = 1 or isnull(NumeroContrato, 0) = 0 or isnull(NumeroContrato, 0) = {1} or num_doc = {2}) {0}", vbNewLine, ContratoActual, SubInmuebleBase)
                Retorno = SqlHelper.ExecuteDatatable(SQL.ToString, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CargaSubInmueblesSinAsignar: {0}", ex.Message), ex)
            End Try
            Return Retorno
        End Function

#Region "GetSubInmueble"

        ''' <summary>
        ''' Returns Nothing when no table name is found or no row matches; query errors are not
        ''' caught here and reach the caller unwrapped.
        ''' </summary>
        Public Function GetSubInmueble(ByVal IdSubInmueble As Integer) As CLS_SubinmueblesInfo
            Dim Maestro As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_MAESTRA
            Dim HeaderTableName As String = Maestro.GetHeaderTableName(CLS_SubinmueblesDAL.BookName)
            If Not String.IsNullOrEmpty(HeaderTableName) Then
                Dim SQL As String = String.Format("select * from {0} where num_doc = {1}", HeaderTableName, IdSubInmueble)
                Dim Datatable As DataTable = SqlHelper.ExecuteDatatable(SQL, CONFIG.SystemConnectionString)
                If Datatable IsNot Nothing AndAlso Datatable.Rows.Count > 0 Then
                    ' Only the first row is used if several share the num_doc.
                    Return GetSubInmueble(Datatable.Rows(0))
                End If
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' The row must hold every column read below, as select * gives; Row.Item throws on a
        ''' missing column. DBNull columns are skipped, leaving property defaults, but the four
        ''' ToString columns turn DBNull into an empty string.
        ''' </summary>
        Public Function GetSubInmueble(ByVal Row As DataRow) As CLS_SubinmueblesInfo
            Dim Retorno As CLS_SubinmueblesInfo = Nothing
            If Row IsNot Nothing Then
                Retorno = New CLS_SubinmueblesInfo
                With Retorno
                    If Not IsDBNull(Row.Item("Area_Construccion")) Then
                        .Area_Construccion = Row.Item("Area_Construccion")
                    End If
                    If Not IsDBNull(Row.Item("Area_Terreno")) Then
                        .Area_Terreno = Row.Item("Area_Terreno")
                    End If
                    .Clave = Row.Item("Clave").ToString.Trim()
                    If Not IsDBNull(Row.Item("Clave_Colonia")) Then
                        .Clave_Colonia = Row.Item("Clave_Colonia")
                    End If
                    If Not IsDBNull(Row.Item("Clave_Entidad_Federativa")) Then
                        .Clave_Entidad_Federativa = Row.Item("Clave_Entidad_Federativa")
                    End If
                    If Not IsDBNull(Row.Item("Clave_Inmobiliaria")) Then
                        .Clave_Inmobiliaria = Row.Item("Clave_Inmobiliaria")
                    End If
                    If Not IsDBNull(Row.Item("Clave_Inmueble")) Then
                        .Clave_Inmueble = Row.Item("Clave_Inmueble")
                    End If
                    If Not IsDBNull(Row.Item("Clave_Poblacion")) Then
                        .Clave_Poblacion = Row.Item("Clave_Poblacion")
                    End If
                    .Descripcion = Row.Item("Descripcion").ToString.Trim()
                    .Direccion = Row.Item("Direccion").ToString.Trim()
                    If Not IsDBNull(Row.Item("NUM_DOC")) Then
                        .Id = Row.Item("NUM_DOC")
                    End If
                    .Numero_Predial = Row.Item("Numero_Predial").ToString.Trim
                    If Not IsDBNull(Row.Item("NumeroContrato")) Then
                        .NumeroContrato = Row.Item("NumeroContrato")
                    End If
                    If Not IsDBNull(Row.Item("OcupacionMultiple")) Then
                        .OcupacionMultiple = Row.Item("OcupacionMultiple")
                    End If
                    If Not IsDBNull(Row.Item("Precio")) Then
                        .Precio = Row.Item("Precio")
                    End If
                    If Not IsDBNull(Row.Item("Precio_Zona")) Then
                        .Precio_Zona = Row.Item("Precio_Zona")
                    End If
                End With
            End If
            Return Retorno
        End Function

#End Region

    End Class
End Namespace
