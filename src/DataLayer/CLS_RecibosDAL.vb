Imports System.Text
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects

Namespace DataLayer

    ''' <summary>
    ''' Data access for the Recibos book. The search criteria of a CLS_RecibosInfo are Id (NUM_DOC),
    ''' K_Inmobiliaria, ClaveCliente and K_SubInmueble: each one that is not 0 narrows the search,
    ''' and receipts with IsCancelled = 1 are left out.
    ''' </summary>
    Public Class CLS_RecibosDAL
        ''' <summary>
        ''' Key under which CLS_Book.GetBook looks up this book; every method here gets its header
        ''' and detail table names through it at call time rather than storing them.
        ''' </summary>
        Public Const BookName As String = "Recibos"

        ''' <summary>
        ''' One row per line of the receipts that meet the criteria, ordered by receipt and line, with
        ''' the columns that CLS_RecibosBAL.convertirALista reads.
        ''' </summary>
        Public Function BuscarDetallesRecibos(ByVal recibosInfo As CLS_RecibosInfo) As DataTable
            Try
                ' Table names come from the book registry and are spliced into the SQL text; only
                ' the search values travel as parameters.
                Dim BookInfo As CLS_BookInfo = New CLS_Book().GetBook(BookName)
                Dim Parametros As New Hashtable

                Dim Sql As New StringBuilder
                ' The header's NUM_DOC is returned as num_doc and the line's as IdDet; D_Inmueble
                ' falls back to an empty string when the receipt has no matching property, while
                ' D_SubInmueble stays NULL in the same case.
                Sql.AppendFormat("SELECT a.NUM_DOC AS num_doc, d.NUM_DOC AS IdDet, a.K_Inmueble, coalesce(e.Descripcion, '') AS D_Inmueble, a.K_SubInmueble, {0}", vbCrLf)
                Sql.AppendFormat("s.Descripcion AS D_SubInmueble, a.InvoiceDate, d.ClaveProducto, d.Descripcion, d.Importe, a.K_Inmobiliaria AS FacturarEn, a.numIVA {0}", vbCrLf)
                ' Inner join on CVE_ENC, the column that ties a line to its header: a receipt with
                ' no lines gives no rows at all, and one with three lines gives three rows
                ' repeating the header columns.
                Sql.AppendFormat("FROM {0} a INNER JOIN {1} d ON d.CVE_ENC = a.NUM_DOC {2}", BookInfo.HeaderTableName, BookInfo.DetailTableName, vbCrLf)
                ' Property and sub-property descriptions come from the header tables of the books
                ' named by CLS_InmueblesDAL and CLS_SubinmueblesDAL; the outer joins keep receipts
                ' whose key finds no match.
                Sql.AppendFormat("Left OUTER JOIN {0} e ON a.K_Inmueble = e.NUM_DOC {1}", New CLS_Book().GetBook(CLS_InmueblesDAL.BookName).HeaderTableName, vbCrLf)
                Sql.AppendFormat("Left OUTER JOIN {0} s ON a.K_SubInmueble = s.NUM_DOC {1}", New CLS_Book().GetBook(CLS_SubinmueblesDAL.BookName).HeaderTableName, vbCrLf)
                ' Criterios fills Parametros as a side effect, so it has to run while the text is
                ' built and before the query executes; its clause assumes the header alias a used
                ' above.
                Sql.AppendFormat("{0} ORDER BY a.NUM_DOC, d.NUM_DOC", Criterios(recibosInfo, Parametros))

                ' Runs against the connection string in CONFIG, which the host must have set
                ' first.
                Return SqlHelper.ExecuteDatatable(Sql.ToString, Parametros, [GLOBAL].CONFIG.SystemConnectionString)

            Catch ex As Exception
                ' Failures come back as a plain Exception whose message starts with the method
                ' name and whose InnerException is the original error; every public method here
                ' wraps the same way.
                Throw New Exception(String.Format("BuscarDetallesRecibos: {0}", ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' Se obtiene el recibo generado a partir de los criterios de entrada: the newest receipt that
        ''' meets them, with its lines in Detalle, or Nothing when none does.
        ''' </summary>
        Public Function consultarRecibos(ByVal recibosInfo As CLS_RecibosInfo) As CLS_RecibosInfo
            Try
                Dim BookInfo As CLS_BookInfo = New CLS_Book().GetBook(BookName)
                Dim Parametros As New Hashtable

                ' The subquery applies the criteria and keeps the highest NUM_DOC, taken as the
                ' newest receipt; cancelled ones are already excluded there. Example: receipts 10,
                ' 12 and a cancelled 14 for the same client give 12. With no match max is NULL,
                ' NUM_DOC = NULL selects nothing, and the method returns Nothing.
                Dim Sql As String = String.Format("SELECT * FROM {0} WHERE NUM_DOC = (SELECT max(a.NUM_DOC) FROM {0} a {1})", BookInfo.HeaderTableName, Criterios(recibosInfo, Parametros))
                Dim dt As DataTable = SqlHelper.ExecuteDatatable(Sql, Parametros, [GLOBAL].CONFIG.SystemConnectionString)
                If dt.Rows.Count = 0 Then Return Nothing

                ' Only the first row is read; GetRecibo needs every header column by name, which
                ' SELECT * supplies.
                Dim Recibo As CLS_RecibosInfo = GetRecibo(dt.Rows(0))
                ' Lines are fetched separately by CVE_ENC = the header's NUM_DOC, in line order,
                ' with a fresh parameter table because Parametros already holds the search values.
                Sql = String.Format("SELECT * FROM {0} WHERE CVE_ENC = @Id ORDER BY NUM_DOC", BookInfo.DetailTableName)
                dt = SqlHelper.ExecuteDatatable(Sql, New Hashtable From {{"@Id", Recibo.Id}}, [GLOBAL].CONFIG.SystemConnectionString)
                ' Detalle is a new list even when the receipt has no lines, so callers get an
                ' empty list rather than Nothing.
                Recibo.Detalle = New List(Of CLS_RecibosDetallesInfo)
                For Each Row As DataRow In dt.Rows
                    Recibo.Detalle.Add(GetDetalle(Row))
                Next
                Return Recibo

            Catch ex As Exception
                Throw New Exception(String.Format("consultarRecibos: {0}", ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' Se actualiza el campo de Pago que marca el pago del recibo. Returns the number of rows
        ''' changed, 0 for an unknown receipt.
        ''' </summary>
        Public Function actualizarPagoDeRecibo(ByVal RecibosInfo As CLS_RecibosInfo) As Integer
            Try
                ' The row is found by Id alone, without the cancellation test of Criterios, and
                ' only K_Pago is written.
                Dim Sql As String = String.Format("UPDATE {0} SET K_Pago = @K_Pago WHERE NUM_DOC = @Id", New CLS_Book().GetBook(BookName).HeaderTableName)
                Return SqlHelper.ExecuteNonQuery(Sql, New Hashtable From {{"@K_Pago", RecibosInfo.K_Pago}, {"@Id", RecibosInfo.Id}}, [GLOBAL].CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("actualizarPagoDeRecibo: {0}", ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' Writes the receipt as a new document of the book, issued by the agency, and returns its
        ''' NUM_DOC.
        ''' </summary>
        Public Function insertarFactura(ByVal recibosInfo As CLS_RecibosInfo, ByVal inmobiliariaInfo As CLS_InmobiliariaInfo) As Integer
            Try
                ' A receipt takes K_Pago, TOT_Importe and TotalAPagar from itself; InsertarPago
                ' passes payment values in the same slots instead.
                Dim Campos As List(Of CLS_FieldValues) = Encabezado(recibosInfo, inmobiliariaInfo, recibosInfo.K_Pago, recibosInfo.TOT_Importe, recibosInfo.TotalAPagar)
                Dim Lineas As New List(Of List(Of CLS_FieldValues))
                ' Detalle must be set: each entry becomes one detail line, and the names below are
                ' the detail table's column names that GetDetalle reads back.
                For Each Detalle As CLS_RecibosDetallesInfo In recibosInfo.Detalle
                    Dim Linea As New List(Of CLS_FieldValues)
                    Linea.Add(New CLS_FieldValues("ClaveProducto", Detalle.ClaveProducto, FieldType.Texto))
                    Linea.Add(New CLS_FieldValues("Medida", Detalle.Medida, FieldType.Texto))
                    Linea.Add(New CLS_FieldValues("Descripcion", Detalle.Descripcion, FieldType.Texto))
                    Linea.Add(New CLS_FieldValues("Cantidad", CStr(Detalle.Cantidad), FieldType.Numero))
                    Linea.Add(New CLS_FieldValues("ValorUnitario", CStr(Detalle.ValorUnitario), FieldType.Dinero))
                    Linea.Add(New CLS_FieldValues("Importe", CStr(Detalle.Importe), FieldType.Dinero))
                    Linea.Add(New CLS_FieldValues("CuentaPredial", Detalle.CuentaPredial, FieldType.Texto))
                    Linea.Add(New CLS_FieldValues("CveProdServ", Detalle.CveProdServ, FieldType.Texto))
                    Linea.Add(New CLS_FieldValues("ClaveUnidad", Detalle.ClaveUnidad, FieldType.Texto))
                    Lineas.Add(Linea)
                Next
                ' Header and lines go to the eBook engine in one call, and its return value is
                ' passed back as the new NUM_DOC.
                Return Functions.InsertinBook(BookName, Campos, Lineas)
            Catch ex As Exception
                Throw New Exception(String.Format("insertarFactura: {0}", ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' Writes the payment document of payment PagoInfo against the receipt as a new document of
        ''' the book, one line per payment line, and returns its NUM_DOC.
        ''' </summary>
        Public Function InsertarPago(ByVal recibosInfo As CLS_RecibosInfo, ByVal PagoInfo As CLS_PagosInfo, ByVal InmobiliariaInfo As CLS_InmobiliariaInfo) As Integer
            Try
                ' A payment document reuses the receipt's header but puts the payment's Id in
                ' K_Pago and its Monto in both TOT_Importe and TotalAPagar. Example: a payment of
                ' 5,000 against a receipt whose TotalAPagar is 11,600 writes 5,000 twice, and
                ' 11,600 goes to MontoFolioFiscalOrig below; IvaCalculado and MetodoDePago are
                ' still the receipt's.
                Dim Campos As List(Of CLS_FieldValues) = Encabezado(recibosInfo, InmobiliariaInfo, PagoInfo.Id, PagoInfo.Monto, PagoInfo.Monto)
                ' Added after Encabezado's fields, so only payment documents carry
                ' MontoFolioFiscalOrig.
                Campos.Add(New CLS_FieldValues("MontoFolioFiscalOrig", CStr(recibosInfo.TotalAPagar), FieldType.Dinero))
                Dim Lineas As New List(Of List(Of CLS_FieldValues))
                ' PagoInfo.Detalle must be set; each payment line becomes one detail line.
                For Each Detalle As CLS_PagosDetallesInfo In PagoInfo.Detalle
                    Dim Linea As New List(Of CLS_FieldValues)
                    ' The monetary instrument key goes, as text, into ClaveProducto; with Cantidad
                    ' fixed at 1, ValorUnitario and Importe both equal the line's Monto, and the
                    ' other detail columns are left out of the insert.
                    Linea.Add(New CLS_FieldValues("ClaveProducto", CStr(Detalle.K_Instrumento_Monetario), FieldType.Texto))
                    Linea.Add(New CLS_FieldValues("Cantidad", "1", FieldType.Numero))
                    Linea.Add(New CLS_FieldValues("ValorUnitario", CStr(Detalle.Monto), FieldType.Dinero))
                    Linea.Add(New CLS_FieldValues("Importe", CStr(Detalle.Monto), FieldType.Dinero))
                    Lineas.Add(Linea)
                Next
                Return Functions.InsertinBook(BookName, Campos, Lineas)
            Catch ex As Exception
                Throw New Exception(String.Format("InsertarPago: {0}", ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' True when the receipt's MetodoDePago is PPD, whose payments need a payment document;
        ''' False for any other method and for a receipt that does not exist.
        ''' </summary>
        Public Function GetMetodoDePagoDelRecibo(ByVal recibosInfo As CLS_RecibosInfo) As Boolean
            Try
                ' Looks the receipt up by Id alone, so a cancelled receipt still answers.
                Dim Sql As String = String.Format("SELECT MetodoDePago FROM {0} WHERE NUM_DOC = @Id", New CLS_Book().GetBook(BookName).HeaderTableName)
                Dim oData As Object = SqlHelper.ExecuteScalar(Sql, New Hashtable From {{"@Id", recibosInfo.Id}}, [GLOBAL].CONFIG.SystemConnectionString)
                ' Convert.ToString turns both a Nothing result and a DBNull value into an empty
                ' string, so neither throws and both give False; Trim lets a padded value such as
                ' 'PPD  ' match, but the comparison is case-sensitive, so 'ppd' gives False.
                Return Convert.ToString(oData).Trim = "PPD"
            Catch ex As Exception
                Throw New Exception(String.Format("GetMetodoDePagoDelRecibo: {0}", ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' The WHERE clause of the search criteria over the header, alias a. Its values go into
        ''' Parametros.
        ''' </summary>
        Private Function Criterios(ByVal recibosInfo As CLS_RecibosInfo, ByVal Parametros As Hashtable) As String
            ' Hashtable.Add throws on a duplicate key, so Parametros must arrive without these
            ' four names; both callers pass a new table. A value of 0 switches its criterion off.
            Parametros.Add("@Id", recibosInfo.Id)
            Parametros.Add("@K_Inmobiliaria", recibosInfo.K_Inmobiliaria)
            Parametros.Add("@ClaveCliente", recibosInfo.ClaveCliente)
            Parametros.Add("@K_SubInmueble", recibosInfo.K_SubInmueble)
            ' Each test has the form @x = 0 OR column = @x, so one fixed text serves every
            ' combination of criteria. Example: Id 0, K_Inmobiliaria 3, ClaveCliente 0,
            ' K_SubInmueble 8 returns the agency-3 receipts on sub-property 8. A NULL IsCancelled
            ' counts as not cancelled.
            Return "WHERE coalesce(a.IsCancelled, 0) <> 1 AND (@Id = 0 OR a.NUM_DOC = @Id) AND (@K_Inmobiliaria = 0 OR a.K_Inmobiliaria = @K_Inmobiliaria) " &
                   "AND (@ClaveCliente = 0 OR a.ClaveCliente = @ClaveCliente) AND (@K_SubInmueble = 0 OR a.K_SubInmueble = @K_SubInmueble)"
        End Function

        ''' <summary>
        ''' The header of a document of the book, shared by receipts and payment documents: the
        ''' receipt's fields, less its Id, and the agency that issues it.
        ''' </summary>
        Private Function Encabezado(ByVal recibosInfo As CLS_RecibosInfo, ByVal inmobiliariaInfo As CLS_InmobiliariaInfo, ByVal K_Pago As Integer, ByVal TOT_Importe As Double, ByVal TotalAPagar As Double) As List(Of CLS_FieldValues)
            Dim Campos As New List(Of CLS_FieldValues)
            ' Several properties are written under other column names (Razon_Social as
            ' RazonSocial, CondicionesDePago as CondicionesPago, DescuentoPorcentaje as
            ' deDescuento, FechaCancelacion as FechaCancelacio); GetRecibo reads the same names,
            ' so a column rename has to change both. Id is not written, as the book assigns
            ' NUM_DOC.
            With recibosInfo
                ' Dates go through Fecha, so an unset InvoiceDate is written as Nothing rather
                ' than the year-one minimum.
                Campos.Add(New CLS_FieldValues("InvoiceDate", Fecha(.InvoiceDate), FieldType.Fecha))
                Campos.Add(New CLS_FieldValues("ClaveCliente", CStr(.ClaveCliente), FieldType.Numero))
                Campos.Add(New CLS_FieldValues("K_Inmobiliaria", CStr(.K_Inmobiliaria), FieldType.Numero))
                Campos.Add(New CLS_FieldValues("K_Inmueble", CStr(.K_Inmueble), FieldType.Numero))
                Campos.Add(New CLS_FieldValues("K_SubInmueble", CStr(.K_SubInmueble), FieldType.Numero))
                Campos.Add(New CLS_FieldValues("K_Tipo_Contrato", CStr(.K_Tipo_Contrato), FieldType.Numero))
                ' K_Pago, TOT_Importe and TotalAPagar come from the arguments, not from
                ' recibosInfo, which is what lets InsertarPago put payment values here.
                Campos.Add(New CLS_FieldValues("K_Pago", CStr(K_Pago), FieldType.Numero))
                Campos.Add(New CLS_FieldValues("RFC", .RFC, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("RazonSocial", .Razon_Social, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Calle", .Calle, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("NoExterior", .NoExterior, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("NoInterior", .NoInterior, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Referencia", .Referencia, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Colonia", .Colonia, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Localidad", .Localidad, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Municipio", .Municipio, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Estado", .Estado, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Pais", .Pais, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("CodigoPostal", .CodigoPostal, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Email", .Email, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Moneda", .Moneda, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Paridad", CStr(.Paridad), FieldType.Numero))
                Campos.Add(New CLS_FieldValues("FormaDePago", .FormaDePago, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("CondicionesPago", .CondicionesDePago, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("MetodoDePago", .MetodoDePago, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("NumCtaPago", .NumCtaPago, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("UsoCFDI", .UsoCFDI, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Observaciones", .Observaciones, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("Observaciones2", .Observaciones2, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("deDescuento", CStr(.DescuentoPorcentaje), FieldType.Numero))
                Campos.Add(New CLS_FieldValues("Descuento", CStr(.Descuento), FieldType.Dinero))
                Campos.Add(New CLS_FieldValues("TOT_Importe", CStr(TOT_Importe), FieldType.Dinero))
                Campos.Add(New CLS_FieldValues("numIVA", CStr(.numIVA), FieldType.Numero))
                Campos.Add(New CLS_FieldValues("IvaCalculado", CStr(.IvaCalculado), FieldType.Dinero))
                Campos.Add(New CLS_FieldValues("TotalAPagar", CStr(TotalAPagar), FieldType.Dinero))
                Campos.Add(New CLS_FieldValues("FechaCancelacio", Fecha(.FechaCancelacion), FieldType.Fecha))
            End With
            ' The issuing agency's series, name and address fill the folio series and Exp columns;
            ' inmobiliariaInfo must not be Nothing.
            With inmobiliariaInfo
                Campos.Add(New CLS_FieldValues("FolioSerie", .Serie, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("ExpedidoEn", .Nombre, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("ExpCalle", .Calle, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("ExpNoExterior", .Numero, FieldType.Texto))
                Campos.Add(New CLS_FieldValues("ExpColonia", .Colonia, FieldType.Texto))
            End With
            Return Campos
        End Function

        ''' <summary>
        ''' A date as text that the database reads whatever the culture; an unset date is NULL.
        ''' </summary>
        Private Function Fecha(ByVal Valor As Date) As String
            ' Date.MinValue is what an unset Date property holds, so it is treated as no date; any
            ' other value, even midnight with no time part, is written out.
            If Valor = Date.MinValue Then Return Nothing
            ' Year-month-day then 24-hour time to the second, so for example half past two in the
            ' afternoon ends in 14:30:00.
            Return Valor.ToString("yyyy-MM-dd HH:mm:ss")
        End Function

        ''' <summary>
        ''' Reads a header row. A NULL column leaves the property at its default.
        ''' </summary>
        Private Function GetRecibo(ByVal Row As DataRow) As CLS_RecibosInfo
            Dim returnValue As New CLS_RecibosInfo
            With returnValue
                ' NUM_DOC is the key and is read without a NULL check; every other column is
                ' optional.
                .Id = CType(Row("NUM_DOC"), Integer)
                ' Each column is read by name, so a header table lacking one of them makes the
                ' DataRow indexer throw; CType converts the boxed database value to the property
                ' type.
                If Not IsDBNull(Row("InvoiceDate")) Then .InvoiceDate = CType(Row("InvoiceDate"), Date)
                If Not IsDBNull(Row("ClaveCliente")) Then .ClaveCliente = CType(Row("ClaveCliente"), Integer)
                If Not IsDBNull(Row("K_Inmobiliaria")) Then .K_Inmobiliaria = CType(Row("K_Inmobiliaria"), Integer)
                If Not IsDBNull(Row("K_Inmueble")) Then .K_Inmueble = CType(Row("K_Inmueble"), Integer)
                If Not IsDBNull(Row("K_SubInmueble")) Then .K_SubInmueble = CType(Row("K_SubInmueble"), Integer)
                If Not IsDBNull(Row("K_Tipo_Contrato")) Then .K_Tipo_Contrato = CType(Row("K_Tipo_Contrato"), Integer)
                If Not IsDBNull(Row("K_Pago")) Then .K_Pago = CType(Row("K_Pago"), Integer)
                If Not IsDBNull(Row("RFC")) Then .RFC = CType(Row("RFC"), String)
                If Not IsDBNull(Row("RazonSocial")) Then .Razon_Social = CType(Row("RazonSocial"), String)
                If Not IsDBNull(Row("Calle")) Then .Calle = CType(Row("Calle"), String)
                If Not IsDBNull(Row("NoExterior")) Then .NoExterior = CType(Row("NoExterior"), String)
                If Not IsDBNull(Row("NoInterior")) Then .NoInterior = CType(Row("NoInterior"), String)
                If Not IsDBNull(Row("Referencia")) Then .Referencia = CType(Row("Referencia"), String)
                If Not IsDBNull(Row("Colonia")) Then .Colonia = CType(Row("Colonia"), String)
                If Not IsDBNull(Row("Localidad")) Then .Localidad = CType(Row("Localidad"), String)
                If Not IsDBNull(Row("Municipio")) Then .Municipio = CType(Row("Municipio"), String)
                If Not IsDBNull(Row("Estado")) Then .Estado = CType(Row("Estado"), String)
                If Not IsDBNull(Row("Pais")) Then .Pais = CType(Row("Pais"), String)
                If Not IsDBNull(Row("CodigoPostal")) Then .CodigoPostal = CType(Row("CodigoPostal"), String)
                If Not IsDBNull(Row("Email")) Then .Email = CType(Row("Email"), String)
                If Not IsDBNull(Row("Moneda")) Then .Moneda = CType(Row("Moneda"), String)
                If Not IsDBNull(Row("Paridad")) Then .Paridad = CType(Row("Paridad"), Double)
                If Not IsDBNull(Row("FormaDePago")) Then .FormaDePago = CType(Row("FormaDePago"), String)
                If Not IsDBNull(Row("CondicionesPago")) Then .CondicionesDePago = CType(Row("CondicionesPago"), String)
                If Not IsDBNull(Row("MetodoDePago")) Then .MetodoDePago = CType(Row("MetodoDePago"), String)
                If Not IsDBNull(Row("NumCtaPago")) Then .NumCtaPago = CType(Row("NumCtaPago"), String)
                If Not IsDBNull(Row("UsoCFDI")) Then .UsoCFDI = CType(Row("UsoCFDI"), String)
                If Not IsDBNull(Row("Observaciones")) Then .Observaciones = CType(Row("Observaciones"), String)
                If Not IsDBNull(Row("Observaciones2")) Then .Observaciones2 = CType(Row("Observaciones2"), String)
                If Not IsDBNull(Row("deDescuento")) Then .DescuentoPorcentaje = CType(Row("deDescuento"), Double)
                If Not IsDBNull(Row("Descuento")) Then .Descuento = CType(Row("Descuento"), Double)
                If Not IsDBNull(Row("TOT_Importe")) Then .TOT_Importe = CType(Row("TOT_Importe"), Double)
                If Not IsDBNull(Row("numIVA")) Then .numIVA = CType(Row("numIVA"), Integer)
                If Not IsDBNull(Row("IvaCalculado")) Then .IvaCalculado = CType(Row("IvaCalculado"), Double)
                If Not IsDBNull(Row("TotalAPagar")) Then .TotalAPagar = CType(Row("TotalAPagar"), Double)
                If Not IsDBNull(Row("FechaCancelacio")) Then .FechaCancelacion = CType(Row("FechaCancelacio"), Date)
            End With
            Return returnValue
        End Function

        ''' <summary>
        ''' Reads a line row. A NULL column leaves the property at its default.
        ''' </summary>
        Private Function GetDetalle(ByVal Row As DataRow) As CLS_RecibosDetallesInfo
            Dim returnValue As New CLS_RecibosDetallesInfo
            With returnValue
                ' CVE_ENC is the NUM_DOC of the line's header, kept in IdENC; the line's own
                ' NUM_DOC goes to Id. Both are read without a NULL check.
                .IdENC = CType(Row("CVE_ENC"), Integer)
                .Id = CType(Row("NUM_DOC"), Integer)
                If Not IsDBNull(Row("ClaveProducto")) Then .ClaveProducto = CType(Row("ClaveProducto"), String)
                If Not IsDBNull(Row("Medida")) Then .Medida = CType(Row("Medida"), String)
                If Not IsDBNull(Row("Descripcion")) Then .Descripcion = CType(Row("Descripcion"), String)
                If Not IsDBNull(Row("Cantidad")) Then .Cantidad = CType(Row("Cantidad"), Double)
                If Not IsDBNull(Row("ValorUnitario")) Then .ValorUnitario = CType(Row("ValorUnitario"), Double)
                If Not IsDBNull(Row("Importe")) Then .Importe = CType(Row("Importe"), Double)
                If Not IsDBNull(Row("CuentaPredial")) Then .CuentaPredial = CType(Row("CuentaPredial"), String)
                If Not IsDBNull(Row("CveProdServ")) Then .CveProdServ = CType(Row("CveProdServ"), String)
                If Not IsDBNull(Row("ClaveUnidad")) Then .ClaveUnidad = CType(Row("ClaveUnidad"), String)
            End With
            Return returnValue
        End Function

    End Class

End Namespace
