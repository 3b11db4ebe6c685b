' Carries one contract record as a flat set of auto-implemented properties. FieldNames holds the
' column-name strings that go with them. Most constants repeat their property's name, but several
' point to differently named columns, and two properties have no same-named constant. Nothing is
' validated here: until assigned, numbers are 0, Booleans False, strings Nothing and dates
' Date.MinValue.
Namespace EntityObjects

    Public Class CLS_ContratosInfo
        Public Class FieldNames
            ''' <summary>
            ''' The key column is NUM_DOC rather than Id, as in the other entity classes here except
            ''' CLS_GeneralConfigInfo, which spells it num_Doc.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const K_Inmobiliaria As String = "K_Inmobiliaria"
            Public Const NivelDeCredito As String = "NivelDeCredito"
            Public Const DiasPromesa As String = "DiasPromesa"
            Public Const DiasLimite As String = "DiasLimite"
            Public Const K_TipoContrato As String = "K_TipoContrato"
            Public Const K_Contacto As String = "K_Contacto"
            Public Const F_InicioOriginal As String = "F_InicioOriginal"
            Public Const F_FinalOriginal As String = "F_FinalOriginal"
            Public Const F_InicioContrato As String = "F_InicioContrato"
            Public Const F_FinalContrato As String = "F_FinalContrato"
            Public Const K_SubInmueble As String = "K_SubInmueble"
            Public Const K_UsoInmueble As String = "K_UsoInmueble"
            Public Const Fianza As String = "Fianza"
            Public Const K_Fiador As String = "K_Fiador"
            Public Const Deposito As String = "Deposito"
            Public Const Renta As String = "Renta"
            ''' <summary>
            ''' The two flags live in generic status columns, ImprimeRecibo in Estatus and Activo in
            ''' Estatus2, so reading those columns yields these Booleans.
            ''' </summary>
            Public Const ImprimeRecibo As String = "Estatus"
            Public Const Activo As String = "Estatus2"
            Public Const NoRecibosPagados As String = "NoRecibosPagados"
            Public Const DiasPromedioPago As String = "DiasPromedioPago"
            Public Const ContratoFisico As String = "ContratoFisico"
            Public Const K_Tipo_Iva As String = "K_Tipo_Iva"
            Public Const F_Ultimo_Proceso As String = "F_Ultimo_Proceso"
            ''' <summary>
            ''' This constant and the ones for DiasModificarIntereses and NumeroDemanda name columns
            ''' that differ from the property names: DiasDescuento, DiasIntereses and ExpDem.
            ''' </summary>
            Public Const DiasEliminarDescuento As String = "DiasDescuento"
            Public Const DiasModificarIntereses As String = "DiasIntereses"
            Public Const ConceptoCobro As String = "ConceptoCobro"
            Public Const NumeroDemanda As String = "ExpDem"
            Public Const UsoCFDI As String = "UsoCFDI"
        End Class

        Public Property Id As Integer
        Public Property K_Inmobiliaria As Integer
        Public Property NivelDeCredito As Integer
        Public Property DiasPromesa As Integer
        Public Property DiasLimite As Integer
        Public Property K_TipoContrato As Integer
        Public Property K_Contacto As Integer
        ''' <summary>
        ''' No FieldNames constant shares this property's name; the similarly named constant is
        ''' F_InicioOriginal.
        ''' </summary>
        Public Property FechaInicioOrig As Date
        Public Property F_FinalOriginal As Date
        Public Property F_InicioContrato As Date
        Public Property F_FinalContrato As Date
        Public Property K_SubInmueble As Integer
        Public Property K_UsoInmueble As Integer
        ''' <summary>
        ''' Fianza, Deposito and Renta are Integer, so they hold whole units only; a Double
        ''' converted through CInt or implicit conversion rounds half to even, so 1500.5 becomes
        ''' 1500 and 1501.5 becomes 1502.
        ''' </summary>
        Public Property Fianza As Integer
        Public Property K_Fiador As Integer
        Public Property Deposito As Integer
        Public Property Renta As Integer
        Public Property ImprimeRecibo As Boolean
        Public Property Activo As Boolean
        Public Property NoRecibosPagados As Integer
        Public Property DiasPromedioPago As Integer
        Public Property ContratoFisico As String
        ''' <summary>
        ''' Declared Double, unlike the Integer K_ properties, and its constant is K_Tipo_Iva rather
        ''' than Tipo_IVA.
        ''' </summary>
        Public Property Tipo_IVA As Double
        Public Property F_Ultimo_Proceso As Date
        Public Property DiasEliminarDescuento As Integer
        Public Property DiasModificarIntereses As Integer
        Public Property ConceptoCobro As Integer
        Public Property NumeroDemanda As String
        Public Property UsoCFDI As String
    End Class
End Namespace
