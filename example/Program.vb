Imports LORVAVEX.PROCNASA
Imports LORVAVEX.MINETRA.InmobiliariaCore.BusinessLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.DataLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects

''' <summary>
''' Does the part of the library's two hosts: the eBook engine, which learns the Recibos book, and the
''' rental-administration program, which sets the framework's globals and generates a contract's
''' receipt. Arguments: the contract number and the user's initials.
''' </summary>
Module Program

    Function Main(ByVal args As String()) As Integer
        ' Every data-layer call reads CONFIG.SystemConnectionString, so it has to be set before
        ' anything touches the database; it comes from the INMOBILIARIA_DB environment variable.
        [GLOBAL].CONFIG = New CLS_Config With {.SystemConnectionString = Environment.GetEnvironmentVariable("INMOBILIARIA_DB")}
        ' The initials are the optional second argument; with only a contract number they are left
        ' empty.
        [GLOBAL].gUsuario = New CLS_Usuario With {.Iniciales = If(args.Length > 1, args(1), String.Empty)}

        Dim recibos As New CLS_RecibosBAL
        Dim libro = recibos.GetBookStructure(GetType(Program).Assembly.GetName().Name)
        Console.WriteLine("Libro {0}: {1} campos de encabezado y {2} de detalle.", libro.BookInfo.Name,
                          libro.Template.Fields.Where(Function(c) c.SectionType = "E"c).Count(),
                          libro.Template.Fields.Where(Function(c) c.SectionType = "D"c).Count())

        Dim numero As Integer
        ' Exit codes: 2 when the first argument is missing or not an integer, 1 when no contract
        ' has that number, 0 after printing the receipt.
        If args.Length = 0 OrElse Not Integer.TryParse(args(0), numero) Then
            Console.WriteLine("Indique el número de contrato.")
            Return 2
        End If
        Dim contratos As New CLS_ContratosDAL
        ' The filter text is built from the parsed integer, so for argument 42 it reads NUM_DOC =
        ' 42, and DataTable.Select applies it in memory to the table ContratosTabla returns.
        Dim filas As DataRow() = contratos.ContratosTabla().Select("NUM_DOC = " & numero)
        If filas.Length = 0 Then
            Console.WriteLine("No existe el contrato {0}.", numero)
            Return 1
        End If
        ' Only the first matching row is used.
        Dim contrato As CLS_ContratosInfo = contratos.GetContrato(filas(0))

        contratos.GenerateReceiptFromContrat(contrato.Id)
        ' The receipt is found again by the contract's agency, contact and sub-property, not by a
        ' number from the generation step.
        Dim recibo As CLS_RecibosInfo = recibos.consultarRecibos(New CLS_RecibosInfo With {
            .K_Inmobiliaria = contrato.K_Inmobiliaria, .ClaveCliente = contrato.K_Contacto, .K_SubInmueble = contrato.K_SubInmueble})
        Console.WriteLine("Recibo {0} del {1:yyyy-MM-dd}, cliente {2} {3}: importe {4:N2}, IVA {5:N2}, total {6:N2}.",
                          recibo.Id, recibo.InvoiceDate, recibo.ClaveCliente, recibo.Razon_Social,
                          recibo.TOT_Importe, recibo.IvaCalculado, recibo.TotalAPagar)
        For Each linea As CLS_RecibosInfo In recibos.convertirALista(recibos.BuscarDetallesRecibos(New CLS_RecibosInfo With {.Id = recibo.Id}))
            Console.WriteLine("  {0} {1}: {2:N2}", linea.ClaveProducto, linea.Descripcion, linea.Importe)
        Next
        Return 0
    End Function

End Module
