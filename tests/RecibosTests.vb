Imports LORVAVEX.MINETRA.InmobiliariaCore.BusinessLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.DataLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects

Public Class RecibosTests
    Inherits ConDatos

    Private ReadOnly bal As New CLS_RecibosBAL

    <Fact>
    Public Sub GetBookStructure_DefineElLibroRecibos()
        ' The name passed in comes back as AssemblyName. The field counts pin the template, so
        ' adding or removing any header (E) or line (D) field changes 105 or 43.
        Dim estructura = bal.GetBookStructure("Pruebas")
        Assert.Equal("Pruebas", estructura.AssemblyName)
        Assert.Equal("Recibos", estructura.BookInfo.Name)
        Dim campos = estructura.Template.Fields
        Assert.Equal(105, campos.Where(Function(c) c.SectionType = "E"c).Count())
        Assert.Equal(43, campos.Where(Function(c) c.SectionType = "D"c).Count())
        Dim total = campos.Single(Function(c) c.FieldName = "TotalAPagar")
        ' TotalAPagar is computed from a formula at calculation order 4.
        Assert.Equal("I+J-F-V-W", total.Formula)
        Assert.Equal(4, total.CalculationOrder)
        ' Each letter that a line's formula reads is a line field's, entered or computed before it.
        Dim detalle = campos.Where(Function(c) c.SectionType = "D"c).ToList()
        For Each campo In detalle.Where(Function(c) Not String.IsNullOrEmpty(c.Formula))
            ' Splitting on operators, parentheses and digits leaves only field letters and drops
            ' constants. For example, "(A*B)/100" yields A and B.
            For Each letra As String In campo.Formula.Split("()*/+-0123456789".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
                ' A letter passes if it belongs to a line field with no formula, or to a computed
                ' line field with a lower CalculationOrder. An equal order fails, and the message
                ' names the field and the letter.
                Assert.True(detalle.Any(Function(c) c.Letter = letra AndAlso (String.IsNullOrEmpty(c.Formula) OrElse c.CalculationOrder < campo.CalculationOrder)),
                            String.Format("{0} lee {1}", campo.FieldName, letra))
            Next
        Next
    End Sub

    <Fact>
    Public Sub ElReciboDeUnContratoSeEncuentraPorElContrato()
        Dim contratos As New CLS_ContratosDAL
        contratos.GenerateReceiptFromContrat(1)
        Dim contrato As CLS_ContratosInfo = contratos.GetContratosDelCliente(1, 1).Single(Function(c) c.Id = 1)
        ' The search criteria come from contract 1: its inmobiliaria, its K_Contacto as the
        ' client, and its subinmueble.
        Dim criterios As New CLS_RecibosInfo With {.K_Inmobiliaria = contrato.K_Inmobiliaria, .ClaveCliente = contrato.K_Contacto, .K_SubInmueble = contrato.K_SubInmueble}

        ' The receipt generated above is found with client data, a 16% rate, 10000 + 1600 = 11600,
        ' today's date, and its single line linked to it through IdENC.
        Dim recibo As CLS_RecibosInfo = bal.consultarRecibos(criterios)
        Assert.Equal(1, recibo.Id)
        Assert.Equal("Comercializadora del Norte SA de CV", recibo.Razon_Social)
        Assert.Equal(1, recibo.K_Inmueble)
        Assert.Equal(16, recibo.numIVA)
        Assert.Equal(11600, recibo.TotalAPagar)
        Assert.Equal(Date.Today, recibo.InvoiceDate.Date)
        Dim detalle As CLS_RecibosDetallesInfo = Assert.Single(recibo.Detalle)
        Assert.Equal(recibo.Id, detalle.IdENC)
        Assert.Equal("1", detalle.ClaveProducto)
        Assert.Equal(1, detalle.Cantidad)
        Assert.Equal(10000, detalle.Importe)

        ' BuscarDetallesRecibos returns one row per detail line. convertirALista turns each row
        ' into an object that carries both the header Id and IdDetalle, plus the inmueble and
        ' subinmueble descriptions.
        Dim linea As CLS_RecibosInfo = Assert.Single(bal.convertirALista(bal.BuscarDetallesRecibos(criterios)))
        Assert.Equal(recibo.Id, linea.Id)
        Assert.Equal(detalle.Id, linea.IdDetalle)
        Assert.Equal("Edificio Juarez", linea.D_Inmueble)
        Assert.Equal("Departamento 101", linea.D_SubInmueble)
        Assert.Equal("Renta de Departamento 101", linea.Descripcion)
        Assert.Equal(10000, linea.Importe)
        Assert.Equal(1, linea.FacturarEn)
        Assert.Equal(16, linea.numIVA)

        ' The newest receipt is the one found, unless it is cancelled.
        contratos.GenerateReceiptFromContrat(1)
        ' A second receipt for the contract, Id 2, is now the one found.
        Assert.Equal(2, bal.consultarRecibos(criterios).Id)
        Ejecutar("update Recibos set IsCancelled = 1 where NUM_DOC = @p0", 2)
        ' Once receipt 2 is cancelled, the search falls back to receipt 1. The line search skips
        ' the cancelled receipt as well, leaving one row.
        Assert.Equal(1, bal.consultarRecibos(criterios).Id)
        Assert.Single(bal.BuscarDetallesRecibos(criterios).Rows)

        ' Client 2 has no receipts, so the search gives Nothing and the line search gives an empty
        ' table.
        Dim ninguno As New CLS_RecibosInfo With {.ClaveCliente = 2}
        Assert.Null(bal.consultarRecibos(ninguno))
        Assert.Empty(bal.BuscarDetallesRecibos(ninguno).Rows)
    End Sub

    <Fact>
    Public Sub convertirALista_RechazaUnaLineaSinClaveDeProducto()
        Dim recibo As CLS_RecibosInfo = Factura("PUE")
        recibo.Detalle(0).ClaveProducto = Nothing
        ' insertarFactura accepts a line with no ClaveProducto; the check happens only in
        ' convertirALista, whose message carries the receipt key.
        Dim id As Integer = bal.insertarFactura(recibo, New CLS_InmobiliariaDAL().consultarInmobiliaria(1))
        Dim lineas As DataTable = bal.BuscarDetallesRecibos(New CLS_RecibosInfo With {.Id = id})
        Assert.Equal(String.Format("El recibo {0} tiene un registro de detalle sin clave de producto.", id),
                     Assert.Throws(Of Exception)(Function() bal.convertirALista(lineas)).Message)
    End Sub

    <Fact>
    Public Sub insertarFacturaEInsertarPago_SeLeenConConsultarRecibos()
        Dim inmobiliaria As CLS_InmobiliariaInfo = New CLS_InmobiliariaDAL().consultarInmobiliaria(1)
        Dim id As Integer = bal.insertarFactura(Factura("PPD"), inmobiliaria)

        Dim leida As CLS_RecibosInfo = bal.consultarRecibos(New CLS_RecibosInfo With {.Id = id})
        ' InvoiceDate round-trips with its time of day. An unset FechaCancelacion reads back as
        ' Date.MinValue.
        Assert.Equal(#12/1/2026 10:30:00 AM#, leida.InvoiceDate)
        Assert.Equal(2, leida.ClaveCliente)
        Assert.Equal("Ana Lopez Perez", leida.Razon_Social)
        Assert.Equal("Contado", leida.CondicionesDePago)
        Assert.Equal(10, leida.DescuentoPorcentaje)
        Assert.Equal(9396, leida.TotalAPagar)
        Assert.Equal(Date.MinValue, leida.FechaCancelacion)
        Dim detalle As CLS_RecibosDetallesInfo = Assert.Single(leida.Detalle)
        Assert.Equal("Renta diciembre", detalle.Descripcion)
        Assert.Equal("80131500", detalle.CveProdServ)
        Assert.Equal(9000, detalle.Importe)
        ' The issuer fields are copied from inmobiliaria 1: Serie goes to FolioSerie, Nombre to
        ' ExpedidoEn and Numero to ExpNoExterior.
        Dim emisor As DataRow = Leer("select FolioSerie, ExpedidoEn, ExpNoExterior from Recibos").Rows(0)
        Assert.Equal({"A", "Inmobiliaria Centro", "100"}, emisor.ItemArray.Select(Function(v) CStr(v)))

        Dim pago As New CLS_PagosInfo With {.Id = 5, .Monto = 4000, .Detalle = New List(Of CLS_PagosDetallesInfo) From {
            New CLS_PagosDetallesInfo With {.K_Instrumento_Monetario = 2, .Monto = 4000}}}
        ' InsertarPago writes a separate receipt for the payment, with the payment key, the
        ' invoice's client, a total of 4000 and one line with ClaveProducto "2", quantity 1 and
        ' unit value 4000. The invoice's total of 9396 ends up in MontoFolioFiscalOrig.
        Dim documento As CLS_RecibosInfo = bal.consultarRecibos(New CLS_RecibosInfo With {.Id = bal.InsertarPago(leida, pago, inmobiliaria)})
        Assert.Equal(5, documento.K_Pago)
        Assert.Equal(2, documento.ClaveCliente)
        Assert.Equal(4000, documento.TOT_Importe)
        Assert.Equal(4000, documento.TotalAPagar)
        Dim linea As CLS_RecibosDetallesInfo = Assert.Single(documento.Detalle)
        Assert.Equal("2", linea.ClaveProducto)
        Assert.Equal(1, linea.Cantidad)
        Assert.Equal(4000, linea.ValorUnitario)
        Assert.Equal(9396D, CDec(Leer("select MontoFolioFiscalOrig from Recibos where MontoFolioFiscalOrig is not null").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub ElPagoYElMetodoDePagoDelRecibo()
        Dim inmobiliaria As CLS_InmobiliariaInfo = New CLS_InmobiliariaDAL().consultarInmobiliaria(1)
        Dim ppd As Integer = bal.insertarFactura(Factura("PPD"), inmobiliaria)
        Dim pue As Integer = bal.insertarFactura(Factura("PUE"), inmobiliaria)

        ' actualizarPagoDeRecibo returns the rows changed: 1 for an existing receipt and 0 for the
        ' unknown receipt 77.
        Assert.Equal(1, bal.actualizarPagoDeRecibo(New CLS_RecibosInfo With {.Id = pue, .K_Pago = 9}))
        Assert.Equal(9, bal.consultarRecibos(New CLS_RecibosInfo With {.Id = pue}).K_Pago)
        Assert.Equal(0, bal.actualizarPagoDeRecibo(New CLS_RecibosInfo With {.Id = 77, .K_Pago = 9}))

        ' The result is True only for the PPD invoice; both the PUE invoice and an unknown receipt
        ' give False.
        Assert.True(bal.GetMetodoDePagoDelRecibo(New CLS_RecibosInfo With {.Id = ppd}))
        Assert.False(bal.GetMetodoDePagoDelRecibo(New CLS_RecibosInfo With {.Id = pue}))
        Assert.False(bal.GetMetodoDePagoDelRecibo(New CLS_RecibosInfo With {.Id = 77}))
    End Sub

    ''' <summary>
    ''' The invoice figures are consistent: importe 9000 minus a 10% discount of 900 gives 8100, 16%
    ''' of 8100 is 1296, and 8100 + 1296 = 9396. The invoice is for client 2 on subinmueble 2.
    ''' </summary>
    Private Shared Function Factura(ByVal metodoDePago As String) As CLS_RecibosInfo
        Return New CLS_RecibosInfo With {
            .InvoiceDate = #12/1/2026 10:30:00 AM#, .ClaveCliente = 2, .K_Inmobiliaria = 1, .K_Inmueble = 1, .K_SubInmueble = 2,
            .RFC = "LOPA800101XY2", .Razon_Social = "Ana Lopez Perez", .Moneda = "PESOS", .Paridad = 1,
            .CondicionesDePago = "Contado", .MetodoDePago = metodoDePago, .UsoCFDI = "G03", .DescuentoPorcentaje = 10,
            .Descuento = 900, .TOT_Importe = 9000, .numIVA = 16, .IvaCalculado = 1296, .TotalAPagar = 9396,
            .Detalle = New List(Of CLS_RecibosDetallesInfo) From {New CLS_RecibosDetallesInfo With {
                .ClaveProducto = "1", .Medida = "Mes", .Descripcion = "Renta diciembre", .Cantidad = 1, .ValorUnitario = 9000,
                .Importe = 9000, .CuentaPredial = "0012346", .CveProdServ = "80131500", .ClaveUnidad = "E48"}}}
    End Function

End Class
