Imports LORVAVEX.MINETRA.InmobiliariaCore.DataLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects

Public Class CatalogosTests
    Inherits ConDatos

    <Fact>
    Public Sub LasListasDejanFueraLosRegistrosEnCero()
        ' Columna sorts the values, so each expected array is in alphabetical order and the order
        ' in which a loader returns its rows is not checked. Every test starts again from
        ' Data/Datos.sql, so these exact lists hold.
        Dim inmobiliarias As DataTable = New CLS_InmobiliariaDAL().CargaInmobiliarias()
        Assert.Equal({"Inmobiliaria Centro"}, Columna(inmobiliarias, "Nombre"))
        ' The key column must arrive as Integer; a bigint column would come back from Npgsql as
        ' Long, which fails this check and any caller that reads NUM_DOC as Integer.
        Assert.Equal(GetType(Integer), inmobiliarias.Columns("NUM_DOC").DataType)
        Assert.Equal({"Edificio Juarez"}, Columna(New CLS_InmueblesDAL().CargaInmuebles(), "Descripcion"))
        Assert.Equal({"Departamento 101", "Departamento 102", "Estacionamiento"}, Columna(New CLS_SubinmueblesDAL().CargaSubInmuebles(), "Descripcion"))
        Assert.Equal({"Comercial", "Habitacional"}, Columna(New CLS_Usos_InmueblesDAL().CargaUsosInmuebles(), "Uso"))
        Assert.Equal({"Habitacional anual"}, Columna(New CLS_Tipos_ContratosDAL().CargaTiposContrato(), "Descripcion"))
        Assert.Equal({"Ana Lopez Perez", "Comercializadora del Norte SA de CV"}, Columna(New CLS_EmpresasDAL().CargaEmpresas(), "RazonSocial"))
    End Sub

    ''' <summary>
    ''' Each instrument appears in a different pair of lists: Cheque is in the full list and PPD,
    ''' Efectivo in the full list and PUE, and Transferencia in all three. Each flag filter is
    ''' therefore proved to drop a different row.
    ''' </summary>
    <Fact>
    Public Sub LosInstrumentosMonetariosSeFiltranPorSusBanderas()
        Dim dal As New CLS_Instrumento_MonetarioDAL
        Assert.Equal({"Cheque", "Efectivo", "Transferencia"}, Columna(dal.CargaInstrumentos_Monetarios(), "Descripcion"))
        Assert.Equal({"Efectivo", "Transferencia"}, Columna(dal.CargaInstrumentos_MonetariosPUE(), "Descripcion"))
        Assert.Equal({"Cheque", "Transferencia"}, Columna(dal.CargaInstrumentos_MonetariosPPD(), "Descripcion"))
    End Sub

End Class

Public Class LecturasTests
    Inherits ConDatos

    <Fact>
    Public Sub consultarInmobiliaria_LeeUna_YEnvuelveElErrorDeUnaDesconocida()
        Dim dal As New CLS_InmobiliariaDAL
        ' Key 1 is read into a filled object. Key 7 is unknown and, further down, must raise an
        ' error instead of returning Nothing.
        Dim inmobiliaria As CLS_InmobiliariaInfo = dal.consultarInmobiliaria(1)
        Assert.Equal("Inmobiliaria Centro", inmobiliaria.Nombre)
        ' Numero is compared as the text "100", so it must be exposed as a String even though it
        ' holds digits.
        Assert.Equal("100", inmobiliaria.Numero)
        Assert.Equal("A", inmobiliaria.Serie)
        ' Apoderado must be String.Empty, not Nothing.
        Assert.Equal(String.Empty, inmobiliaria.Apoderado)

        ' Assert.Throws(Of Exception) passes only for exactly System.Exception, not a subclass.
        ' The wrapper must be a plain Exception whose message is prefixed with the method name and
        ' whose InnerException holds the underlying error.
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() dal.consultarInmobiliaria(7))
        Assert.StartsWith("consultarInmobiliaria: ", ex.Message)
        Assert.NotNull(ex.InnerException)
    End Sub

    <Fact>
    Public Sub consultarInstrumento_Monetario_LeeUno()
        ' ClaveSAT stays a String, so its leading zero in "02" must survive the read.
        Dim instrumento As CLS_Instrumento_MonetarioInfo = New CLS_Instrumento_MonetarioDAL().consultarInstrumento_Monetario(3)
        Assert.Equal(3, instrumento.Id)
        Assert.Equal("Cheque", instrumento.Descripcion)
        Assert.Equal("02", instrumento.ClaveSAT)
        ' Observaciones1 must come back as String.Empty, not Nothing.
        Assert.Equal(String.Empty, instrumento.Observaciones1)
    End Sub

    <Fact>
    Public Sub GetSubInmueble_LeeUno_YNadaParaUnoDesconocido()
        Dim dal As New CLS_SubinmueblesDAL
        Dim subinmueble As CLS_SubinmueblesInfo = dal.GetSubInmueble(1)
        Assert.Equal("Departamento 101", subinmueble.Descripcion)
        Assert.Equal(1, subinmueble.Clave_Inmueble)
        Assert.Equal(1, subinmueble.NumeroContrato)
        ' Area_Construccion is compared as the exact Double 80.5, which is representable in
        ' binary, so the equality is exact.
        Assert.Equal(80.5, subinmueble.Area_Construccion)
        Assert.False(subinmueble.OcupacionMultiple)
        ' Subinmueble 3 allows multiple occupancy; AsignarSubinmueble relies on this.
        Assert.True(dal.GetSubInmueble(3).OcupacionMultiple)
        ' An unknown key gives Nothing here, unlike consultarInmobiliaria, which throws. Callers
        ' must handle both styles.
        Assert.Null(dal.GetSubInmueble(99))
    End Sub

    <Fact>
    Public Sub consultaEmpresa_LeeElCliente()
        Dim dal As New CLS_EmpresasDAL
        ' consultaEmpresa reads the client whose key is 2, and an unknown key such as 50 gives
        ' Nothing.
        Dim cliente = dal.consultaEmpresa(2)
        Assert.Equal("Ana Lopez Perez", cliente.RazonSocial)
        Assert.Equal("LOPA800101XY2", cliente.RFC)
        Assert.Null(dal.consultaEmpresa(50))
    End Sub

    <Fact>
    Public Sub GetGeneralConfig_LeeLaConfiguracion()
        Dim configuracion As CLS_GeneralConfigInfo = New CLS_GeneralConfigDAL().GetGeneralConfig()
        Assert.Equal(1, configuracion.Id)
        Assert.True(configuracion.FacturarPrimeroRecibosViejos)
    End Sub

End Class

''' <summary>
''' xUnit builds a new instance for each test, so the base constructor reloads the data each time
''' and this dal field is never shared between tests.
''' </summary>
Public Class ContratosTests
    Inherits ConDatos

    Private ReadOnly dal As New CLS_ContratosDAL

    <Fact>
    Public Sub ContratosTabla_UneLosNombres_YConservaElContratoSinSubinmueble()
        ' Three contracts come back, including contract 2, which has no subinmueble. The join to
        ' subinmuebles and inmuebles must therefore be outer, and it leaves DBNull in those two
        ' columns.
        Dim tabla As DataTable = dal.ContratosTabla()
        Assert.Equal(3, tabla.Rows.Count)
        ' DataTable.Select takes a filter expression and returns an array; [0] takes the only
        ' match.
        Dim uno As DataRow = tabla.Select("NUM_DOC = 1")(0)
        Assert.Equal("Comercial Norte", CStr(uno("NombreComercial")))
        Assert.Equal("Inmobiliaria Centro", CStr(uno("Nombre")))
        Assert.Equal("Departamento 101", CStr(uno("SubInmueble")))
        Assert.Equal("Edificio Juarez", CStr(uno("Inmueble")))
        Dim dos As DataRow = tabla.Select("NUM_DOC = 2")(0)
        Assert.Equal("Comercial Norte", CStr(dos("NombreComercial")))
        Assert.True(IsDBNull(dos("SubInmueble")))
        Assert.True(IsDBNull(dos("Inmueble")))
    End Sub

    <Fact>
    Public Sub GetContratosDelCliente_LeeSusContratos_YNadaSiNoTiene()
        ' With the first argument 1 both contracts come back; with 2 the result is Nothing, not an
        ' empty list. Callers must test for Nothing before iterating.
        Dim contratos As List(Of CLS_ContratosInfo) = dal.GetContratosDelCliente(1, 1)
        Assert.Equal({1, 2}, contratos.Select(Function(c) c.Id).OrderBy(Function(i) i))
        Dim contrato As CLS_ContratosInfo = contratos.Single(Function(c) c.Id = 1)
        Assert.True(contrato.Activo)
        Assert.Equal(3, contrato.NivelDeCredito)
        Assert.Equal("EXP-15/2026", contrato.NumeroDemanda)
        ' Renta and NivelDeCredito are read as numbers. K_SubInmueble ties contract 1 to
        ' Departamento 101.
        Assert.Equal(10000, contrato.Renta)
        Assert.Equal(1, contrato.K_SubInmueble)
        Assert.Equal(#1/1/2026#, contrato.F_InicioContrato)
        Assert.False(contratos.Single(Function(c) c.Id = 2).Activo)
        Assert.Null(dal.GetContratosDelCliente(2, 1))
    End Sub

    <Fact>
    Public Sub GetContratosDemandados_DejaFueraLosExpedientesEnBlanco()
        ' The Hashtable key must be a boxed Integer: demandados(1) looks up Integer 1, and a Long
        ' key of the same value would not match. Contract 2 is left out because its expediente is
        ' blank, which leaves a Count of 1.
        Dim demandados As Hashtable = dal.GetContratosDemandados(1, 1)
        Assert.Equal(1, demandados.Count)
        Assert.Equal("EXP-15/2026", CStr(demandados(1)))
    End Sub

    <Fact>
    Public Sub AsignarSubinmueble()
        ' Subinmueble 1 is on contract 1 and subinmueble 2 is on no contract.
        Assert.True(dal.SubInmuebleTieneContrato(1))
        Assert.False(dal.SubInmuebleTieneContrato(2))

        ' The arguments are (subinmueble, contract). Assignment is allowed when the subinmueble is
        ' free (2), allows multiple occupancy (3), or is already on the same contract (1 with 1).
        Assert.True(dal.PuedeAsignarSubInmueble(2, 5))
        Assert.True(dal.PuedeAsignarSubInmueble(3, 5))
        Assert.True(dal.PuedeAsignarSubInmueble(1, 1))
        ' Subinmueble 1 is already on another contract, so the call throws, and the exact message
        ' names the holding contract in brackets.
        Assert.Equal("El subinmueble ya está asignado al contrato [1]", Assert.Throws(Of Exception)(Function() dal.PuedeAsignarSubInmueble(1, 5)).Message)
        ' An unknown subinmueble also throws, and its message carries the requested key.
        Assert.Contains("[99]", Assert.Throws(Of Exception)(Function() dal.PuedeAsignarSubInmueble(99, 5)).Message)

        Dim subinmuebles As New CLS_SubinmueblesDAL
        ' With (0, 0), Departamento 101 is hidden because it is assigned. Setting either argument
        ' to 1 brings it back into the list.
        Assert.Equal({"Departamento 102", "Estacionamiento"}, Columna(subinmuebles.CargaSubInmueblesSinAsignar(0, 0), "Descripcion"))
        Assert.Equal({"Departamento 101", "Departamento 102", "Estacionamiento"}, Columna(subinmuebles.CargaSubInmueblesSinAsignar(1, 0), "Descripcion"))
        Assert.Equal({"Departamento 101", "Departamento 102", "Estacionamiento"}, Columna(subinmuebles.CargaSubInmueblesSinAsignar(0, 1), "Descripcion"))
    End Sub

    <Fact>
    Public Sub GenerateReceiptFromContrat_EscribeElReciboConSuLinea()
        ' The receipt takes its client, RFC, inmueble, subinmueble and contract type from contract
        ' 1. With Renta 10000 at 16%, IvaCalculado is 1600 and TotalAPagar is 10000 + 1600 =
        ' 11600. Iniciales comes from GLOBAL.gUsuario, which ConDatos sets to "JPG".
        Assert.True(dal.GenerateReceiptFromContrat(1))
        Dim recibo As DataRow = Assert.Single(Leer("select * from Recibos").Rows.Cast(Of DataRow))
        Assert.Equal(1, CInt(recibo("ClaveCliente")))
        Assert.Equal("CNO010101AB1", CStr(recibo("RFC")))
        Assert.Equal("Comercializadora del Norte SA de CV", CStr(recibo("RazonSocial")))
        Assert.Equal(1, CInt(recibo("K_Inmueble")))
        Assert.Equal(1, CInt(recibo("K_SubInmueble")))
        Assert.Equal(1, CInt(recibo("K_Tipo_Contrato")))
        Assert.Equal("G03", CStr(recibo("UsoCFDI")))
        Assert.Equal(10000D, CDec(recibo("TOT_Importe")))
        Assert.Equal(1600D, CDec(recibo("IvaCalculado")))
        Assert.Equal(11600D, CDec(recibo("TotalAPagar")))
        Assert.Equal("JPG", CStr(recibo("Iniciales")))
        Dim linea As DataRow = Assert.Single(Leer("select * from RecibosDetalle").Rows.Cast(Of DataRow))
        ' CVE_ENC links the detail line to its header's NUM_DOC.
        Assert.Equal(CInt(recibo("NUM_DOC")), CInt(linea("CVE_ENC")))
        Assert.Equal("1", CStr(linea("ClaveProducto")))
        Assert.Equal("Renta de Departamento 101", CStr(linea("Descripcion")))
        Assert.Equal(10000D, CDec(linea("Importe")))

        ' ThrowsAny accepts any exception type, such as a database error, as long as the message
        ' carries the unknown contract key.
        Assert.Contains("[42]", Assert.ThrowsAny(Of Exception)(Function() dal.GenerateReceiptFromContrat(42)).Message)
        ' The count is still 1 after the failed call, so an unknown contract writes no receipt.
        Assert.Equal(1, Leer("select * from Recibos").Rows.Count)
    End Sub

    <Fact>
    Public Sub GetIdMovtosxContrato_DaElRegistroOCero()
        Dim dal As New CLS_MovimientosContratoDAL
        ' The result is the contract's movement record key, or 0 when the contract has none.
        Assert.Equal(1, dal.GetIdMovtosxContrato(1))
        Assert.Equal(0, dal.GetIdMovtosxContrato(2))
    End Sub

End Class

Public Class PagosTests
    Inherits ConDatos

    <Fact>
    Public Sub InsertarPagos_EscribeEncabezadoYLineas()
        ' The header Monto of 11600.5 equals the line sum 600.5 + 11000.
        Dim pago As New CLS_PagosInfo With {.Monto = 11600.5, .Detalle = New List(Of CLS_PagosDetallesInfo) From {
            New CLS_PagosDetallesInfo With {.K_Instrumento_Monetario = 1, .Monto = 600.5, .Observaciones2 = "caja"},
            New CLS_PagosDetallesInfo With {.K_Instrumento_Monetario = 2, .Monto = 11000}}}
        ' InsertarPagos returns the new header's NUM_DOC, and every line must carry that value in
        ' CVE_ENC.
        Dim numDoc As Integer = New CLS_PagosDAL().InsertarPagos(pago)

        Dim encabezado As DataRow = Assert.Single(Leer("select * from Pagos").Rows.Cast(Of DataRow))
        Assert.Equal(numDoc, CInt(encabezado("NUM_DOC")))
        Assert.Equal(11600.5D, CDec(encabezado("Monto")))
        ' Ordering by NUM_DOC yields the lines in the order they were given. The second line never
        ' set Observaciones2, so it must be stored as NULL rather than an empty string.
        Dim lineas As DataTable = Leer("select * from PagosDetalle order by NUM_DOC")
        Assert.Equal({numDoc, numDoc}, lineas.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("CVE_ENC"))))
        Assert.Equal({1, 2}, lineas.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("K_Instrumento_Monetario"))))
        Assert.Equal(600.5D, CDec(lineas.Rows(0)("Monto")))
        Assert.Equal("caja", CStr(lineas.Rows(0)("Observaciones2")))
        Assert.True(IsDBNull(lineas.Rows(1)("Observaciones2")))
    End Sub

    <Fact>
    Public Sub UpdatePagoSAT_RegistraYDespuesActualiza()
        Dim dal As New CLS_PagosSATDAL
        ' The first call for receipt 7 creates the status row with ControlSAT 1.
        Assert.True(dal.UpdatePagoSAT(7, 1))
        Assert.Equal(1, CInt(Leer("select ControlSAT from EstatusSAT").Rows(0)(0)))
        ' The second call for receipt 7 must change the same row, not add one, so a single row
        ' with ControlSAT 2 remains.
        Assert.True(dal.UpdatePagoSAT(7, 2))
        Dim estatus As DataRow = Assert.Single(Leer("select NoRecibo, ControlSAT from EstatusSAT").Rows.Cast(Of DataRow))
        Assert.Equal(7, CInt(estatus("NoRecibo")))
        Assert.Equal(2, CInt(estatus("ControlSAT")))
    End Sub

End Class
