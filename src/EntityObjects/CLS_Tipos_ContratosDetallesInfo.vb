' Holds one Tipos_ContratosDetalles row as a String Clave_Concepto, a String Descripcion_Cobro and
' a Double Monto_Cobro, each a plain read/write property. It has neither an Id property nor a
' FieldNames class.
Namespace EntityObjects
Public Class CLS_Tipos_ContratosDetallesInfo

#Region " Miembros "
    Dim m_Clave_Concepto As String
    Public Property Clave_Concepto() As String
        Get
            Return Me.m_Clave_Concepto
        End Get
        Set(ByVal Value As String)
            Me.m_Clave_Concepto = Value
        End Set
    End Property

    Dim m_Descripcion_Cobro As String
    Public Property Descripcion_Cobro() As String
        Get
            Return Me.m_Descripcion_Cobro
        End Get
        Set(ByVal Value As String)
            Me.m_Descripcion_Cobro = Value
        End Set
    End Property

    ''' <summary>
    ''' Monto_Cobro defaults to 0 and accepts any Double, including negative values, without
    ''' rounding.
    ''' </summary>
    Dim m_Monto_Cobro As Double
    Public Property Monto_Cobro() As Double
        Get
            Return Me.m_Monto_Cobro
        End Get
        Set(ByVal Value As Double)
            Me.m_Monto_Cobro = Value
        End Set
    End Property


#End Region


End Class
End Namespace
