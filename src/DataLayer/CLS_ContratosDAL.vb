' Reads contract records from the header table of the "Contratos" book and checks whether a
' sub-property can be assigned to a contract. Every physical table name is resolved at run time
' through the book layer (CLS_Book.GetBook, CLS_MAESTRA.GetHeaderTableName or
' Functions.GetHeaderTableName) and not taken from the HeaderTableName constant. Each SELECT built
' here keeps only rows with num_doc > 0 and runs against the global system connection string.
' GetContratosDelCliente turns each row into a CLS_ContratosInfo through GetContrato, so that
' mapper needs every column it reads to be present. PuedeAsignarSubInmueble consults
' CLS_SubinmueblesDAL first and queries contracts only when the sub-property does not allow
' multiple occupancy.
Imports System.Runtime.InteropServices
Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

Namespace DataLayer

    Public Class CLS_ContratosDAL

        ''' <summary>
        ''' BookName is the key that each lookup in this class passes to resolve the contracts
        ''' header table.
        ''' </summary>
        Public Const BookName = "Contratos"
        Public Const HeaderTableName = "Contratos"

        ''' <summary>
        ''' Returns every contract with display columns from four related books: the client's
        ''' NombreComercial, the agency's Nombre, the sub-property's Descripcion as SubInmueble and
        ''' the parent property's Descripcion as Inmueble.
        ''' </summary>
        Public Function ContratosTabla() As DataTable

            Try
                ' Each related book is looked up by its key to get its physical header table, and
                ' a failed lookup ends up in the Catch below.
                Dim bookContratos As CLS_BookInfo = New CLS_Book().GetBook(BookName)
                Dim bookEmpresas As CLS_BookInfo = New CLS_Book().GetBook("eClient")
                Dim bookInmobiliarias As CLS_BookInfo = New CLS_Book().GetBook("Inmobiliarias")
                Dim bookInmuebles As CLS_BookInfo = New CLS_Book().GetBook("Inmuebles")
                Dim bookSubInmuebles As CLS_BookInfo = New CLS_Book().GetBook("Subinmuebles")

                Dim strSQL As New StringBuilder
                ' Format slots 2 to 5 take the column names, so the SELECT reads
                ' b.NombreComercial, c.Nombre, d.Descripcion and e.Descripcion. The two
                ' Descripcion columns need distinct aliases to coexist in one DataTable.
                strSQL.AppendFormat("SELECT a.*, b.{2}, c.{3}, d.{4} as SubInmueble, e.{5} as Inmueble FROM {0} a {1}", bookContratos.HeaderTableName, vbCrLf,
                                    "NombreComercial", "Nombre", "Descripcion", "Descripcion")
                ' All joins are left outer, so a contract with no matching client, agency or
                ' sub-property still comes back, with nulls in those columns.
                strSQL.AppendFormat("Left OUTER JOIN {0} b ON a.{1} = b.{2} {3}", bookEmpresas.HeaderTableName, "K_Contacto",
                                    "NUM_DOC", vbCrLf)
                strSQL.AppendFormat("Left OUTER JOIN {0} c ON a.{1} = c.{2} {3}", bookInmobiliarias.HeaderTableName, "K_Inmobiliaria",
                                    "NUM_DOC", vbCrLf)
                strSQL.AppendFormat("Left OUTER JOIN {0} d ON a.{1} = d.{2} {3}", bookSubInmuebles.HeaderTableName, "K_SubInmueble",
                                    "NUM_DOC", vbCrLf)
                ' The property join hangs off the sub-property row (d.Clave_Inmueble) and not off
                ' the contract, so Inmueble is null whenever the sub-property join finds nothing.
                strSQL.AppendFormat("Left OUTER JOIN {0} e ON d.{1} = e.{2} {3}", bookInmuebles.HeaderTableName, "Clave_Inmueble",
                                    "NUM_DOC", vbCrLf)
                strSQL.AppendFormat("WHERE a.num_doc > 0 {0}", vbCrLf)

                Return SqlHelper.ExecuteDatatable(strSQL.ToString(), [GLOBAL].CONFIG.SystemConnectionString)

            Catch ex As Exception
                ' Any failure is rethrown with a prefixed message, and the original exception is
                ' kept as InnerException.
                Dim message As String = String.Format("CargaEmpresas: {0}", ex.Message)
                Throw New Exception(message, ex)
            End Try

        End Function

        ''' <summary>
        ''' Maps contract number to its ExpDem value (the field GetContrato loads as NumeroDemanda)
        ''' for one agency and client pair. It returns Nothing when there are no rows, and an empty
        ''' Hashtable when rows exist but every ExpDem is blank.
        ''' </summary>
        Public Function GetContratosDemandados(ByVal IdInmobiliaria As Integer, ByVal IdContacto As Integer) As Hashtable

            Dim returnValue As Hashtable = Nothing
            Dim bookContratos As CLS_BookInfo = New CLS_Book().GetBook(BookName)
            Dim strSQL As String = String.Format("select {0}, {1} from {2} where num_doc > 0 and {3} = {4} and {5} = {6}", "NUM_DOC", "ExpDem", bookContratos.HeaderTableName,
                                                 "K_Inmobiliaria", IdInmobiliaria, "K_Contacto", IdContacto)
            Dim dtb As DataTable = SqlHelper.ExecuteDatatable(strSQL, [GLOBAL].CONFIG.SystemConnectionString)

            If Not dtb Is Nothing AndAlso dtb.Rows.Count > 0 Then
                Dim tbl As Hashtable = New Hashtable
                For Each dr As DataRow In dtb.Rows
                    ' DBNull.ToString gives an empty string, so both null and whitespace-only
                    ' ExpDem values are left out.
                    If dr(1).ToString.Trim <> String.Empty Then
                        ' Keys are the NUM_DOC values as returned, and Hashtable.Add throws if a
                        ' key repeats.
                        tbl.Add(dr(0), dr(1))
                    End If
                Next
                returnValue = tbl
            Else
            End If

            Return returnValue

        End Function

        ''' <summary>
        ''' Receipt creation is delegated to gp_GeneraRecibo, which receives the contract id and the
        ''' current user's initials. The result is True whenever the call does not throw.
        ''' </summary>
        Public Function GenerateReceiptFromContrat(ByVal ContractId As Integer) As Boolean

            Dim prm As Hashtable = New Hashtable
            prm.Add("@IdContrato", ContractId)
            prm.Add("@Iniciales", [GLOBAL].gUsuario.Iniciales)
            SqlHelper.ExecuteStoredProcedure("gp_GeneraRecibo", prm, [GLOBAL].CONFIG.SystemConnectionString)

            Return True

        End Function

        ''' <summary>
        ''' Counts the contract rows that point at the sub-property. Unlike PuedeAsignarSubInmueble,
        ''' it does not filter on Estatus2, so inactive contracts also count.
        ''' </summary>
        Public Function SubInmuebleTieneContrato(ByVal IdSubInmueble As Integer) As Boolean

            Dim strSQL As String = String.Format("select count(k_subinmueble) from {0} where k_subinmueble = {1} and num_doc > 0", Functions.GetHeaderTableName(BookName), IdSubInmueble)
            Dim countReturn As Integer = CType(SqlHelper.ExecuteScalar(strSQL, [GLOBAL].CONFIG.SystemConnectionString), Integer)
            Return countReturn > 0

        End Function

        Public Function PuedeAsignarSubInmueble(ByVal IdSubInmueble As Integer, ByVal Contrato As Integer) As Boolean

            ' PuedeAsignarSubInmueble: Verifica si el subinmueble que se está asignando a un contrato puede ser
            ' asignado, considerando la propiedad ocupacionMultiple del subinmueble. Supongamos que el inmueble es
            ' una casa y obviamente no se renta más de una vez, por lo tanto, si ya está asignado a un contrato, 
            ' esta función dispara una excepción, de lo contrario, el subinmueble queda apto para ser asignado al
            ' contrato.
            Dim subInmueblesDAL As CLS_SubinmueblesDAL = New CLS_SubinmueblesDAL
            Dim subInmuebleInfo As LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects.CLS_SubinmueblesInfo = subInmueblesDAL.GetSubInmueble(IdSubInmueble)

            If Not subInmuebleInfo Is Nothing Then

                If subInmuebleInfo.OcupacionMultiple = True Then
                    ' Este inmueble puede ser asignado tantas veces como se desee...
                    Return True
                Else
                End If

                ' Only single-occupancy sub-properties reach this point. An empty table name makes
                ' the method throw instead of returning False.
                Dim management As CLS_MAESTRA = New CLS_MAESTRA
                Dim contratosTableName As String = management.GetHeaderTableName(BookName)

                If Not String.IsNullOrEmpty(contratosTableName) Then

                    ' Only contracts with Estatus2 = 1 block the assignment. For example, if
                    ' sub-property 7 is held by active contract 12, passing Contrato 12 returns
                    ' True and passing Contrato 15 throws a message naming [12].
                    Dim strSQL As String = String.Format("select num_doc from {0} where {1} = {2} and {3} = 1 and num_doc > 0", contratosTableName, "K_SubInmueble", IdSubInmueble, "Estatus2")
                    Dim dtb As DataTable = SqlHelper.ExecuteDatatable(strSQL, [GLOBAL].CONFIG.SystemConnectionString)

                    If Not dtb Is Nothing AndAlso dtb.Rows.Count > 0 Then

                        For Each dr As DataRow In dtb.Rows
                            If dr("num_doc") <> Contrato Then
                                Throw New Exception(String.Format("El subinmueble ya está asignado al contrato [{0}]", dr("num_doc")))
                            End If
                        Next

                        ' This method never returns False: it either returns True or throws, so
                        ' callers must catch the exception to learn of a conflict.
                        Return True
                    Else
                        Return True
                    End If

                Else
                    Throw New Exception(String.Format("No encontré la tabla de encabezado del book [{0}]", contratosTableName))
                End If

            Else
                ' A sub-property id that the lookup cannot find ends here with an exception.
                Throw New Exception(String.Format("No fue posible encontrar la información del subinmueble [{0}]", IdSubInmueble))
            End If

        End Function

        ''' <summary>
        ''' Maps one contracts header row to CLS_ContratosInfo, and a Nothing row gives Nothing.
        ''' Most columns are copied only when they are not DBNull, leaving the entity's default
        ''' otherwise.
        ''' </summary>
        Public Function GetContrato(ByVal Row As DataRow) As CLS_ContratosInfo

            Dim returnValue As CLS_ContratosInfo = Nothing

            If Not Row Is Nothing Then
                returnValue = New CLS_ContratosInfo
                With returnValue
                    ' Activo is True only when Estatus2 is non-null and its text is exactly "1".
                    .Activo = Not IsDBNull(Row("Estatus2")) AndAlso Row("Estatus2").ToString = "1"
                    ' ConceptoCobro is read without a DBNull check, so the row must hold a numeric
                    ' value there. A null ContratoFisico becomes an empty string.
                    .ConceptoCobro = CInt(Row("ConceptoCobro").ToString.Trim)
                    .ContratoFisico = Row("ContratoFisico").ToString.Trim
                    If Not IsDBNull(Row("Deposito")) Then .Deposito = CType(Row("Deposito"), Integer)
                    If Not IsDBNull(Row("DiasDescuento")) Then .DiasEliminarDescuento = CType(Row("DiasDescuento"), Integer)
                    If Not IsDBNull(Row("DiasLimite")) Then .DiasLimite = CType(Row("DiasLimite"), Integer)
                    If Not IsDBNull(Row("DiasIntereses")) Then .DiasModificarIntereses = CType(Row("DiasIntereses"), Integer)
                    If Not IsDBNull(Row("DiasPromedioPago")) Then .DiasPromedioPago = CType(Row("DiasPromedioPago"), Integer)
                    If Not IsDBNull(Row("DiasPromesa")) Then .DiasPromesa = CType(Row("DiasPromesa"), Integer)
                    If Not IsDBNull(Row("F_FinalContrato")) Then .F_FinalContrato = CType(Row("F_FinalContrato"), Date)
                    If Not IsDBNull(Row("F_FinalOriginal")) Then .F_FinalOriginal = CType(Row("F_FinalOriginal"), Date)
                    If Not IsDBNull(Row("F_InicioContrato")) Then .F_InicioContrato = CType(Row("F_InicioContrato"), Date)
                    If Not IsDBNull(Row("F_Ultimo_Proceso")) Then .F_Ultimo_Proceso = CType(Row("F_Ultimo_Proceso"), Date)
                    If Not IsDBNull(Row("Fianza")) Then .Fianza = CType(Row("Fianza"), Integer)
                    ' NUM_DOC becomes the entity Id.
                    If Not IsDBNull(Row("NUM_DOC")) Then .Id = CType(Row("NUM_DOC"), Integer)
                    If Not IsDBNull(Row("K_Fiador")) Then .K_Fiador = CType(Row("K_Fiador"), Integer)
                    If Not IsDBNull(Row("K_Contacto")) Then .K_Contacto = CType(Row("K_Contacto"), Integer)
                    If Not IsDBNull(Row("K_Inmobiliaria")) Then .K_Inmobiliaria = CType(Row("K_Inmobiliaria"), Integer)
                    If Not IsDBNull(Row("K_SubInmueble")) Then .K_SubInmueble = CType(Row("K_SubInmueble"), Integer)
                    If Not IsDBNull(Row("K_TipoContrato")) Then .K_TipoContrato = CType(Row("K_TipoContrato"), Integer)
                    If Not IsDBNull(Row("K_UsoInmueble")) Then .K_UsoInmueble = CType(Row("K_UsoInmueble"), Integer)
                    ' NivelDeCredito goes through Val, which reads the leading number of the text:
                    ' "3 A" gives 3, and "A" gives 0.
                    If Not IsDBNull(Row("NivelDeCredito")) Then .NivelDeCredito = CInt(Val(Row("NivelDeCredito").ToString))
                    If Not IsDBNull(Row("NoRecibosPagados")) Then .NoRecibosPagados = CType(Row("NoRecibosPagados"), Integer)
                    ' ExpDem is exposed on the entity as NumeroDemanda.
                    If Not IsDBNull(Row("ExpDem")) Then .NumeroDemanda = CType(Row("ExpDem"), String)
                    If Not IsDBNull(Row("Renta")) Then .Renta = CType(Row("Renta"), Integer)
                End With
            End If

            Return returnValue

        End Function

        ''' <summary>
        ''' Returns Nothing instead of an empty list when the agency and client pair has no
        ''' contracts. The table name comes from CLS_MAESTRA here, not from CLS_Book.
        ''' </summary>
        Public Function GetContratosDelCliente(ByVal IdInmobiliaria As Integer, ByVal IdContacto As Integer) As List(Of CLS_ContratosInfo)

            Dim returnValue As List(Of CLS_ContratosInfo) = Nothing
            Dim management As CLS_MAESTRA = New CLS_MAESTRA
            Dim tableContratos As String = management.GetHeaderTableName(BookName)
            Dim strSQL As String = String.Format("select * from {0} where num_doc > 0 and {1} = {2} and {3} = {4}", tableContratos, _
                                                 "K_Inmobiliaria", IdInmobiliaria, _
                                                 "K_Contacto", IdContacto)
            Dim dtb As DataTable = SqlHelper.ExecuteDatatable(strSQL, [GLOBAL].CONFIG.SystemConnectionString)

            If Not dtb Is Nothing AndAlso dtb.Rows.Count > 0 Then
                Dim list As List(Of CLS_ContratosInfo) = New List(Of CLS_ContratosInfo)
                For Each dr As DataRow In dtb.Rows
                    ' Each row goes through GetContrato, so a row that GetContrato cannot convert
                    ' stops the whole list.
                    list.Add(GetContrato(dr))
                Next
                returnValue = list
            Else
            End If

            Return returnValue

        End Function

    End Class

End Namespace
