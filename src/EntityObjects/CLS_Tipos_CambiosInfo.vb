' Holds one Tipos_Cambios record: an Integer Id, a String Clave, an Integer Clave_Moneda, a date
' F_Cambio and a Double Cotizacion. Each property is a plain pass-through. FieldNames gives one
' constant per property, with Id's value being "NUM_DOC".
Namespace EntityObjects
Public Class CLS_Tipos_CambiosInfo

#Region " Miembros "

    Dim m_id As Integer

    Public Property Id()As Integer
        Get
            Return Me.m_id
        End Get
        Set(ByVal Value  As Integer)
            Me.m_id = Value
        End Set
    End Property
    Dim m_Clave As String

    Public Property Clave()As String
        Get
            Return Me.m_Clave
        End Get
        Set(ByVal Value  As String)
            Me.m_Clave = Value
        End Set
    End Property
    ''' <summary>
    ''' Clave_Moneda is an Integer here while the field of the same name in CLS_Tipo_Moneda_LeyInfo
    ''' is a String, so moving a value from there needs a conversion; CInt("ABC"), for example,
    ''' throws InvalidCastException.
    ''' </summary>
    Dim m_Clave_Moneda As Integer

    Public Property Clave_Moneda()As Integer
        Get
            Return Me.m_Clave_Moneda
        End Get
        Set(ByVal Value  As Integer)
            Me.m_Clave_Moneda = Value
        End Set
    End Property
    ''' <summary>
    ''' F_Cambio reads as DateTime.MinValue until set, and no time-of-day part is stripped.
    ''' </summary>
    Dim m_F_Cambio As DateTime

    Public Property F_Cambio()As DateTime
        Get
            Return Me.m_F_Cambio
        End Get
        Set(ByVal Value  As DateTime)
            Me.m_F_Cambio = Value
        End Set
    End Property
    ''' <summary>
    ''' Cotizacion defaults to 0 and is stored as a Double with no rounding or sign check.
    ''' </summary>
    Dim m_Cotizacion As Double

    Public Property Cotizacion()As Double
        Get
            Return Me.m_Cotizacion
        End Get
        Set(ByVal Value  As Double)
            Me.m_Cotizacion = Value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Contiene los nombres de las propiedades de la clase
    ''' </summary>
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const Clave_Moneda As String = "Clave_Moneda"
        Public Const F_Cambio As String = "F_Cambio"
        Public Const Cotizacion As String = "Cotizacion"
    End Class

End Class
End Namespace
