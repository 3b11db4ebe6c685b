' Carries one record of IDs, an amount and a date as auto-properties with no checks. The nested
' constants give the column each property pairs with.
Namespace EntityObjects

    Public Class CLS_AnticiposInfo

#Region "Properties"
        Public Property Id As Integer
        Public Property IdContrato As Integer
        Public Property IdContacto As Integer
        Public Property IdInmobiliaria As Integer
        Public Property IdConceptoCobro As Integer
        Public Property IdFormaPago As Integer
        Public Property Monto As Decimal
        Public Property k_pago As Integer
        ''' <summary>
        ''' An unset Date holds the type's default of January 1 of year 1, not Nothing.
        ''' </summary>
        Public Property FechaPago As Date


        ''' <summary>
        ''' Named FieldName in the singular, unlike the FieldNames classes beside it. Most Id
        ''' properties pair with columns without the Id prefix, such as IdContacto with Contacto.
        ''' </summary>
        Public Class FieldName
            Public Const Id As String = "NUM_DOC"
            Public Const IdContrato As String = "IdContrato"
            Public Const IdContacto As String = "Contacto"
            Public Const IdInmobiliaria As String = "Inmobiliaria"
            Public Const IdConceptoCobro As String = "ConceptoCobro"
            Public Const IdFormaPago As String = "FormaPago"
            Public Const Monto As String = "Monto"
            ''' <summary>
            ''' k_Pago and the k_pago property differ only in case, so Visual Basic treats them as
            ''' the same identifier.
            ''' </summary>
            Public Const k_Pago As String = "k_Pago"
            Public Const FechaPago As String = "FechaPago"
        End Class

#End Region

    End Class
End Namespace
