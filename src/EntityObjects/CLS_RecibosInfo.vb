' Holds one receipt as an in-memory record: header values for customer, address, payment and
' totals, plus a list of line items in Detalle. No member computes anything. Each property only
' reads or writes its own backing field, so totals such as TOT_Importe, IvaCalculado and
' TotalAPagar stay at whatever the caller last set. They are not kept consistent with Detalle or
' with each other. The nested FieldNames and Details classes hold string constants for header and
' line fields, and both give the value "NUM_DOC" for Id.
Namespace EntityObjects
''' <summary>
''' No constructor is declared, so a new instance starts with every Integer and Double at 0, every
''' String at Nothing, the dates at DateTime.MinValue and Detalle at Nothing. Callers must check for
''' Nothing before using a string or the list.
''' </summary>
Public Class CLS_RecibosInfo

#Region " Miembros "

    ''' <summary>
    ''' Dim at class level declares a Private field. Since 0 is both its default and an assignable
    ''' value, an Id of 0 cannot tell an unset receipt from one given key 0.
    ''' </summary>
    Dim m_id As Integer

    ''' <summary>
    ''' Clave de un recibo
    ''' </summary>
    Public Property Id() As Integer
        Get
            Return Me.m_id
        End Get
        Set(ByVal value As Integer)
            Me.m_id = value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Contiene los nombres de las propiedades de la clase
    ''' </summary>
    Public Class FieldNames
        ''' <summary>
        ''' The value is "NUM_DOC", not "Id", so any lookup through FieldNames.Id matches that text;
        ''' the constant's identifier can be renamed freely, but its value cannot change without
        ''' changing every such match. Because these are Const, each value is copied into the
        ''' compiled code of whatever uses it, so after a value changes every assembly that uses it
        ''' must be rebuilt.
        ''' </summary>
        Public Const Id As String = "NUM_DOC"

        ''' <summary>
        ''' ExpedidoEn and the Exp constants through ExpCodigoPostal have no matching property on
        ''' this class, so an instance cannot carry those values.
        ''' </summary>
        Public Const ExpedidoEn As String = "ExpedidoEn"
        Public Const ExpCalle As String = "ExpCalle"
        Public Const ExpNoExterior As String = "ExpNoExterior"
        Public Const ExpNoInterior As String = "ExpNoInterior"
        Public Const ExpReferencia As String = "ExpReferencia"
        Public Const ExpColonia As String = "ExpColonia"
        Public Const ExpLocalidad As String = "ExpLocalidad"
        Public Const ExpMunicipio As String = "ExpMunicipio"
        Public Const ExpEstado As String = "ExpEstado"
        Public Const ExpPais As String = "ExpPais"
        Public Const ExpCodigoPostal As String = "ExpCodigoPostal"
        ''' <summary>
        ''' RFC, ClaveCliente and the customer address constants from Calle to Email share their
        ''' text with properties of the same name below.
        ''' </summary>
        Public Const RFC As String = "RFC"
        Public Const ClaveCliente As String = "ClaveCliente"
        Public Const NombreComercial As String = "NombreComercial"
        ''' <summary>
        ''' The value "RazonSocial" has no underscore while the property is Razon_Social, so the two
        ''' cannot be paired by exact name text.
        ''' </summary>
        Public Const RazonSocial As String = "RazonSocial"
        Public Const Calle As String = "Calle"
        Public Const NoExterior As String = "NoExterior"
        Public Const NoInterior As String = "NoInterior"
        Public Const Referencia As String = "Referencia"
        Public Const Colonia As String = "Colonia"
        Public Const Localidad As String = "Localidad"
        Public Const Municipio As String = "Municipio"
        Public Const Estado As String = "Estado"
        Public Const Pais As String = "Pais"
        Public Const CodigoPostal As String = "CodigoPostal"
        Public Const Email As String = "Email"
        Public Const FormaDePago As String = "FormaDePago"
        ''' <summary>
        ''' CondicionesPago differs in the same way from the property CondicionesDePago, while
        ''' FormaDePago and MetodoDePago match their properties exactly.
        ''' </summary>
        Public Const CondicionesPago As String = "CondicionesPago"
        Public Const MetodoDePago As String = "MetodoDePago"
        Public Const FolioSerie As String = "FolioSerie"
        Public Const FolioNumber As String = "FolioNumber"
        Public Const InvoiceDate As String = "InvoiceDate"
        ''' <summary>
        ''' Moneda and Paridad match properties; Moneda is stored as a String and Paridad as a
        ''' Double.
        ''' </summary>
        Public Const Moneda As String = "Moneda"
        Public Const Paridad As String = "Paridad"
        Public Const NoControl As String = "NoControl"
        Public Const NoDeOrden As String = "NoDeOrden"
        Public Const NoRemision As String = "NoRemision"
        Public Const MotivoDescuento As String = "MotivoDescuento"
        Public Const Observaciones As String = "Observaciones"
        ''' <summary>
        ''' Only Observaciones and Observaciones2 have properties here; Observaciones3 through
        ''' Observaciones10 name values this class does not hold.
        ''' </summary>
        Public Const Observaciones2 As String = "Observaciones2"
        Public Const Observaciones3 As String = "Observaciones3"
        Public Const Observaciones4 As String = "Observaciones4"
        Public Const Observaciones5 As String = "Observaciones5"
        Public Const Observaciones6 As String = "Observaciones6"
        Public Const Observaciones7 As String = "Observaciones7"
        Public Const Observaciones8 As String = "Observaciones8"
        Public Const Observaciones9 As String = "Observaciones9"
        Public Const Observaciones10 As String = "Observaciones10"
        ''' <summary>
        ''' deDescuento and Descuento are separate constants. Only Descuento has a matching
        ''' property, and the percentage held on the object goes to DescuentoPorcentaje, which has
        ''' no constant.
        ''' </summary>
        Public Const deDescuento As String = "deDescuento"
        Public Const Descuento As String = "Descuento"
        Public Const TotalAPagar As String = "TotalAPagar"
        Public Const numIVA As String = "numIVA"
        
        ''' <summary>
        ''' TOT_Importe and IvaCalculado match Double properties. The Gravable, Iva10, Iva15, Ieps,
        ''' retention, ISH and EntregarA constants that follow have no property on this class.
        ''' </summary>
        Public Const TOT_Importe As String = "TOT_Importe"
        Public Const IvaCalculado As String = "IvaCalculado"
        Public Const Gravable0 As String = "Gravable0"
        Public Const Gravable10 As String = "Gravable10"
        Public Const Gravable15 As String = "Gravable15"
        Public Const Iva10 As String = "Iva10"
        Public Const Iva15 As String = "Iva15"
        Public Const IepsPorcentaje As String = "IepsPorcentaje"
        Public Const IepsImporte As String = "IepsImporte"
        Public Const RetencionIVA As String = "RetencionIVA"
        Public Const RetencionISR As String = "RetencionISR"
        Public Const ISHPorciento As String = "ISHPorciento"
        Public Const ISHImporte As String = "ISHImporte"
        Public Const EntregarAClave As String = "EntregarAClave"
        Public Const EntregarANombre As String = "EntregarANombre"
        Public Const EntregarARazonSocial As String = "EntregarARazonSocial"
        Public Const EntregarAColonia As String = "EntregarAColonia"
        Public Const EntregarAEstado As String = "EntregarAEstado"
        Public Const TOT_CantIVADet As String = "TOT_CantIVADet"
        Public Const TOT_CantDstoDet As String = "TOT_CantDstoDet"
        ''' <summary>
        ''' ExtraNumerico1 through ExtraNumerico10 and the ComprobanteBookId, ComprobanteId, UUID
        ''' and FechaTimbrado constants likewise have no property here.
        ''' </summary>
        Public Const ExtraNumerico1 As String = "ExtraNumerico1"
        Public Const ExtraNumerico2 As String = "ExtraNumerico2"
        Public Const ExtraNumerico3 As String = "ExtraNumerico3"
        Public Const ExtraNumerico4 As String = "ExtraNumerico4"
        Public Const ExtraNumerico5 As String = "ExtraNumerico5"
        Public Const ExtraNumerico6 As String = "ExtraNumerico6"
        Public Const ExtraNumerico7 As String = "ExtraNumerico7"
        Public Const ExtraNumerico8 As String = "ExtraNumerico8"
        Public Const ExtraNumerico9 As String = "ExtraNumerico9"
        Public Const ExtraNumerico10 As String = "ExtraNumerico10"
        Public Const ComprobanteBookId As String = "ComprobanteBookId"
        Public Const ComprobanteId As String = "ComprobanteId"
        Public Const UUID As String = "UUID"
        Public Const FechaTimbrado As String = "FechaTimbrado"
        ''' <summary>
        ''' IsPaid, IsCancelled, IsCancelledonSAT and the related cancellation and original-folio
        ''' constants have no backing fields in this class.
        ''' </summary>
        Public Const IsPaid As String = "IsPaid"
        Public Const IsCancelled As String = "IsCancelled"
        Public Const CancelledOn As String = "CancelledOn"
        Public Const FolioFiscalOrig As String = "FolioFiscalOrig"
        Public Const SerieFolioFiscalOrig As String = "SerieFolioFiscalOrig"
        Public Const FechaFolioFiscalOrig As String = "FechaFolioFiscalOrig"
        Public Const MontoFolioFiscalOrig As String = "MontoFolioFiscalOrig"
        Public Const NumCtaPago As String = "NumCtaPago"
        Public Const IsCancelledonSAT As String = "IsCancelledonSAT"
        Public Const cxcFolioPoliza As String = "cxcFolioPoliza"
        Public Const cxcFolioPolizaCanc As String = "cxcFolioPolizaCanc"
        Public Const StatusSemaforo As String = "StatusSemaforo"
        ''' <summary>
        ''' K_Inmobiliaria, K_SubInmueble, K_Tipo_Contrato, K_Inmueble and K_Pago each match an
        ''' Integer property of the same name; Tipo_IVA has none.
        ''' </summary>
        Public Const K_Inmobiliaria As String = "K_Inmobiliaria"
        Public Const K_SubInmueble As String = "K_SubInmueble"
        Public Const K_Tipo_Contrato As String = "K_Tipo_Contrato"
        Public Const Tipo_IVA As String = "Tipo_IVA"
        Public Const K_Inmueble As String = "K_Inmueble"
        Public Const K_Pago As String = "K_Pago"
        Public Const FechaCancelacion As String = "FechaCancelacio"
        ''' <summary>
        ''' UsoCFDI matches the String auto-property UsoCFDI.
        ''' </summary>
        Public Const UsoCFDI As String = "UsoCFDI" 
    End Class

    ''' <summary>
    ''' Holds constants for line-item fields. IdEnc carries "CVE_ENC", and Id carries "NUM_DOC", the
    ''' same text as FieldNames.Id. IepsPorcentaje and IepsImporte also repeat values found in
    ''' FieldNames, so a shared value by itself cannot tell a header field from a line field.
    ''' </summary>
    Public Class Details
        Public Const IdEnc As String = "CVE_ENC"
        Public Const Id As String = "NUM_DOC"
        ''' <summary>
        ''' ClaveProducto, Descripcion and Importe share their names with properties of the outer
        ''' class, which holds a single value of each alongside the Detalle list.
        ''' </summary>
        Public Const ClaveProducto As String = "ClaveProducto"
        Public Const Medida As String = "Medida"
        Public Const Codigo As String = "Codigo"
        Public Const Descripcion As String = "Descripcion"
        Public Const Cantidad As String = "Cantidad"
        Public Const ValorUnitario As String = "ValorUnitario"
        Public Const PorcentajeDescuento As String = "PorcentajeDescuento"
        Public Const CantDstoDet As String = "CantDstoDet"
        Public Const IVA As String = "IVA"
        Public Const CantidadIVACalculado As String = "CantidadIVACalculado"
        Public Const IepsPorcentaje As String = "IepsPorcentaje"
        Public Const IepsImporte As String = "IepsImporte"
        Public Const Importe As String = "Importe"
        Public Const ObservacionesDET As String = "ObservacionesDET"
        Public Const ObservacionesDET2 As String = "ObservacionesDET2"
        Public Const ObservacionesDET3 As String = "ObservacionesDET3"
        Public Const ObservacionesDET4 As String = "ObservacionesDET4"
        Public Const ObservacionesDET5 As String = "ObservacionesDET5"
        Public Const ObservacionesDET6 As String = "ObservacionesDET6"
        Public Const ObservacionesDET7 As String = "ObservacionesDET7"
        Public Const ObservacionesDET8 As String = "ObservacionesDET8"
        Public Const ObservacionesDET9 As String = "ObservacionesDET9"
        Public Const ObservacionesDET10 As String = "ObservacionesDET10"
        Public Const ExcluirDelCFD As String = "ExcluirDelCFD"
        Public Const ExcluirDeImpresion As String = "ExcluirDeImpresion"
        Public Const Pedimento As String = "Pedimento"
        Public Const FhaPedimento As String = "FhaPedimento"
        Public Const AduanaPedimento As String = "AduanaPedimento"
        Public Const DescripcionLarga As String = "DescripcionLarga"
        Public Const ExtraNumericoDET1 As String = "ExtraNumericoDET1"
        Public Const ExtraNumericoDET2 As String = "ExtraNumericoDET2"
        Public Const ExtraNumericoDET3 As String = "ExtraNumericoDET3"
        Public Const ExtraNumericoDET4 As String = "ExtraNumericoDET4"
        Public Const ExtraNumericoDET5 As String = "ExtraNumericoDET5"
        Public Const ExtraNumericoDET6 As String = "ExtraNumericoDET6"
        Public Const ExtraNumericoDET7 As String = "ExtraNumericoDET7"
        Public Const ExtraNumericoDET8 As String = "ExtraNumericoDET8"
        Public Const ExtraNumericoDET9 As String = "ExtraNumericoDET9"
        Public Const ExtraNumericoDET10 As String = "ExtraNumericoDET10"
        Public Const CuentaPredial As String = "CuentaPredial"
        Public Const Renta As String = "Renta"
        Public Const CveProdServ As String = "CveProdServ"
        Public Const ClaveUnidad As String = "ClaveUnidad"
    End Class

#Region "Campos Agregados"
    ''' <summary>
    ''' m_InvoiceDate reads as DateTime.MinValue until assigned, so MinValue cannot distinguish a
    ''' missing date from one set to that value.
    ''' </summary>
    Private m_InvoiceDate As DateTime
    Private m_ClaveCliente As Integer
    Private m_K_Inmueble As Integer
    ''' <summary>
    ''' D_Inmueble, D_SubInmueble and FacturarEn have no FieldNames constant, so any field-name
    ''' mapping driven by FieldNames would not reach them.
    ''' </summary>
    Private m_D_Inmueble As String
    Private m_K_SubInmueble As Integer
    Private m_D_SubInmueble As String
    Private m_ClaveProducto As String
    Private m_Descripcion As String
    ''' <summary>
    ''' Amounts are kept as Double, so they carry binary rounding; for example, 0.1 + 0.2 gives
    ''' 0.30000000000000004. No member of this class rounds.
    ''' </summary>
    Private m_Importe As Double
    Private m_FacturarEn As Integer
    Private m_K_Pago As Integer
    Private m_RFC As String
    Private m_Razon_Social As String
    Private m_Calle As String
    Private m_NoExterior As String
    Private m_NoInterior As String
    Private m_Referencia As String
    Private m_Colonia As String
    Private m_Localidad As String
    Private m_Municipio As String
    Private m_Estado As String
    Private m_Pais As String
    Private m_CodigoPostal As String
    Private m_Email As String
    Private m_Moneda As String
    Private m_Observaciones As String
    Private m_Observaciones2 As String

    Private m_Paridad As Double
    Private m_Descuento As Double
    ''' <summary>
    ''' IdDetalle and DescuentoPorcentaje are auto-properties declared among the backing fields and
    ''' default to 0. IdDetalle is a Long while Id is an Integer, so an IdDetalle of 3,000,000,000
    ''' overflows if converted with CInt into Id.
    ''' </summary>
    Public Property IdDetalle As Long
    Public Property DescuentoPorcentaje As Double
    ''' <summary>
    ''' m_TotalAPagar, m_TOT_Importe and m_IvaCalculado are independent fields; nothing here sums or
    ''' recalculates one from the others.
    ''' </summary>
    Private m_TotalAPagar As Double
    Private m_numIVA As Integer
    Private m_TOT_Importe As Double
    Private m_IvaCalculado As Double
    Private m_K_Inmobiliaria As Integer
    Private m_K_Tipo_Contrato As Integer

    ''' <summary>
    ''' Stores and returns the DateTime unchanged, with no range check, so any date, including
    ''' MinValue, is accepted.
    ''' </summary>
    Public Property InvoiceDate() As DateTime
        Get
            Return Me.m_InvoiceDate
        End Get
        Set(ByVal value As DateTime)
            Me.m_InvoiceDate = value
        End Set
    End Property

    Public Property ClaveCliente() As Integer
        Get
            Return Me.m_ClaveCliente
        End Get
        Set(ByVal value As Integer)
            Me.m_ClaveCliente = value
        End Set
    End Property

    Public Property K_Inmueble() As Integer
        Get
            Return Me.m_K_Inmueble
        End Get
        Set(ByVal value As Integer)
            Me.m_K_Inmueble = value
        End Set
    End Property

    Public Property D_Inmueble() As String
        Get
            Return Me.m_D_Inmueble
        End Get
        Set(ByVal value As String)
            Me.m_D_Inmueble = value
        End Set
    End Property

    Public Property K_SubInmueble() As Integer
        Get
            Return Me.m_K_SubInmueble
        End Get
        Set(ByVal value As Integer)
            Me.m_K_SubInmueble = value
        End Set
    End Property

    Public Property D_SubInmueble() As String
        Get
            Return Me.m_D_SubInmueble
        End Get
        Set(ByVal value As String)
            Me.m_D_SubInmueble = value
        End Set
    End Property

    Public Property ClaveProducto() As String
        Get
            Return Me.m_ClaveProducto
        End Get
        Set(ByVal value As String)
            Me.m_ClaveProducto = value
        End Set
    End Property

    Public Property Descripcion() As String
        Get
            Return Me.m_Descripcion
        End Get
        Set(ByVal value As String)
            Me.m_Descripcion = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any Double, including negative amounts, and returns it as stored.
    ''' </summary>
    Public Property Importe() As Double
        Get
            Return Me.m_Importe
        End Get
        Set(ByVal value As Double)
            Me.m_Importe = value
        End Set
    End Property

    ''' <summary>
    ''' FacturarEn is an Integer with no matching constant, and its value is passed through without
    ''' validation.
    ''' </summary>
    Public Property FacturarEn() As Integer
        Get
            Return Me.m_FacturarEn
        End Get
        Set(ByVal value As Integer)
            Me.m_FacturarEn = value
        End Set
    End Property

    Public Property K_Pago() As Integer
        Get
            Return Me.m_K_Pago
        End Get
        Set(ByVal value As Integer)
            Me.m_K_Pago = value
        End Set
    End Property

    ''' <summary>
    ''' RFC is held exactly as assigned; no trimming, case change or format check is applied.
    ''' </summary>
    Public Property RFC() As String
        Get
            Return Me.m_RFC
        End Get
        Set(ByVal value As String)
            Me.m_RFC = value
        End Set
    End Property

    Public Property Razon_Social() As String
        Get
            Return Me.m_Razon_Social
        End Get
        Set(ByVal value As String)
            Me.m_Razon_Social = value
        End Set
    End Property

    Public Property Calle() As String
        Get
            Return Me.m_Calle
        End Get
        Set(ByVal value As String)
            Me.m_Calle = value
        End Set
    End Property

    Public Property NoExterior() As String
        Get
            Return Me.m_NoExterior
        End Get
        Set(ByVal value As String)
            Me.m_NoExterior = value
        End Set
    End Property

    Public Property NoInterior() As String
        Get
            Return Me.m_NoInterior
        End Get
        Set(ByVal value As String)
            Me.m_NoInterior = value
        End Set
    End Property

    Public Property Referencia() As String
        Get
            Return Me.m_Referencia
        End Get
        Set(ByVal value As String)
            Me.m_Referencia = value
        End Set
    End Property

    Public Property Colonia() As String
        Get
            Return Me.m_Colonia
        End Get
        Set(ByVal value As String)
            Me.m_Colonia = value
        End Set
    End Property

    Public Property Localidad() As String
        Get
            Return Me.m_Localidad
        End Get
        Set(ByVal value As String)
            Me.m_Localidad = value
        End Set
    End Property

    Public Property Municipio() As String
        Get
            Return Me.m_Municipio
        End Get
        Set(ByVal value As String)
            Me.m_Municipio = value
        End Set
    End Property

    Public Property Estado() As String
        Get
            Return Me.m_Estado
        End Get
        Set(ByVal value As String)
            Me.m_Estado = value
        End Set
    End Property

    Public Property Pais() As String
        Get
            Return Me.m_Pais
        End Get
        Set(ByVal value As String)
            Me.m_Pais = value
        End Set
    End Property

    Public Property CodigoPostal() As String
        Get
            Return Me.m_CodigoPostal
        End Get
        Set(ByVal value As String)
            Me.m_CodigoPostal = value
        End Set
    End Property

    Public Property Email() As String
        Get
            Return Me.m_Email
        End Get
        Set(ByVal value As String)
            Me.m_Email = value
        End Set
    End Property

    Public Property Moneda() As String
        Get
            Return Me.m_Moneda
        End Get
        Set(ByVal value As String)
            Me.m_Moneda = value
        End Set
    End Property

    Public Property Observaciones() As String
        Get
            Return Me.m_Observaciones
        End Get
        Set(ByVal value As String)
            Me.m_Observaciones = value
        End Set
    End Property

    Public Property Observaciones2() As String
        Get
            Return Me.m_Observaciones2
        End Get
        Set(ByVal value As String)
            Me.m_Observaciones2 = value
        End Set
    End Property

    ''' <summary>
    ''' Paridad defaults to 0, so multiplying an amount by an unset value gives 0; for example, 100
    ''' × 0 = 0.
    ''' </summary>
    Public Property Paridad() As Double
        Get
            Return Me.m_Paridad
        End Get
        Set(ByVal value As Double)
            Me.m_Paridad = value
        End Set
    End Property

    ''' <summary>
    ''' Descuento and DescuentoPorcentaje are unlinked, so setting one leaves the other unchanged.
    ''' </summary>
    Public Property Descuento() As Double
        Get
            Return Me.m_Descuento
        End Get
        Set(ByVal value As Double)
            Me.m_Descuento = value
        End Set
    End Property

    ''' <summary>
    ''' Returned as stored and not derived from TOT_Importe, IvaCalculado, Descuento or Detalle, so
    ''' a caller changing any of those must also set this if they are to agree.
    ''' </summary>
    Public Property TotalAPagar() As Double
        Get
            Return Me.m_TotalAPagar
        End Get
        Set(ByVal value As Double)
            Me.m_TotalAPagar = value
        End Set
    End Property

    ''' <summary>
    ''' numIVA is an Integer, so fractional values cannot be held here.
    ''' </summary>
    Public Property numIVA() As Integer
        Get
            Return Me.m_numIVA
        End Get
        Set(ByVal value As Integer)
            Me.m_numIVA = value
        End Set
    End Property

    Public Property TOT_Importe() As Double
        Get
            Return Me.m_TOT_Importe
        End Get
        Set(ByVal value As Double)
            Me.m_TOT_Importe = value
        End Set
    End Property

    Public Property IvaCalculado() As Double
        Get
            Return Me.m_IvaCalculado
        End Get
        Set(ByVal value As Double)
            Me.m_IvaCalculado = value
        End Set
    End Property

    Public Property K_Inmobiliaria() As Integer
        Get
            Return Me.m_K_Inmobiliaria
        End Get
        Set(ByVal value As Integer)
            Me.m_K_Inmobiliaria = value
        End Set
    End Property
    Public Property K_Tipo_Contrato() As Integer
        Get
            Return Me.m_K_Tipo_Contrato
        End Get
        Set(ByVal value As Integer)
            Me.m_K_Tipo_Contrato = value
        End Set
    End Property
    ''' <summary>
    ''' Because FechaCancelacion is a Date, assigning Nothing stores DateTime.MinValue rather than
    ''' an empty value.
    ''' </summary>
    Public Property FechaCancelacion() As Date
    ''' <summary>
    ''' These String auto-properties start as Nothing until a caller assigns them.
    ''' </summary>
    Public Property MetodoDePago() As String
    Public Property FormaDePago() As String
    Public Property CondicionesDePago() As String
    Public Property NumCtaPago() As String
    Public Property UsoCFDI() As String
#End Region

#Region "Detalle"

    ''' <summary>
    ''' m_DETALLE stays Nothing until Detalle is set, so calling Add on it or looping over it before
    ''' then throws NullReferenceException.
    ''' </summary>
    Private m_DETALLE As List(Of LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects.CLS_RecibosDetallesInfo)

    ''' <summary>
    ''' The getter returns the stored list itself, and the setter keeps the caller's list reference,
    ''' so items added or removed through either side show up on this object as well. A caller
    ''' needing an independent copy must build one.
    ''' </summary>
    Public Property Detalle() As List(Of LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects.CLS_RecibosDetallesInfo)
        Get
            Return Me.m_DETALLE
        End Get
        Set(ByVal value As List(Of LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects.CLS_RecibosDetallesInfo))
            Me.m_DETALLE = value
        End Set
    End Property

#End Region


End Class
End Namespace
