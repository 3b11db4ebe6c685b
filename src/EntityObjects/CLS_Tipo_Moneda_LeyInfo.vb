' Holds one Tipo_Moneda_Ley record with an Integer Id, the Strings ID_Moneda and Clave_Moneda, and
' the Integers Moneda and Pais. Each property is a plain pass-through. FieldNames lists a constant
' per property, with Id's value being "NUM_DOC".
Namespace EntityObjects
Public Class CLS_Tipo_Moneda_LeyInfo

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
    ''' <summary>
    ''' ID_Moneda and Clave_Moneda are both Strings and are unrelated to the Integer Id and Moneda;
    ''' setting one updates none of the others.
    ''' </summary>
    Dim m_ID_Moneda As String

    Public Property ID_Moneda()As String
        Get
            Return Me.m_ID_Moneda
        End Get
        Set(ByVal Value  As String)
            Me.m_ID_Moneda = Value
        End Set
    End Property
    Dim m_Clave_Moneda As String

    Public Property Clave_Moneda()As String
        Get
            Return Me.m_Clave_Moneda
        End Get
        Set(ByVal Value  As String)
            Me.m_Clave_Moneda = Value
        End Set
    End Property
    Dim m_Moneda As Integer

    Public Property Moneda()As Integer
        Get
            Return Me.m_Moneda
        End Get
        Set(ByVal Value  As Integer)
            Me.m_Moneda = Value
        End Set
    End Property
    ''' <summary>
    ''' Pais is an Integer here, so it holds a numeric value rather than text and defaults to 0.
    ''' </summary>
    Dim m_Pais As Integer

    Public Property Pais()As Integer
        Get
            Return Me.m_Pais
        End Get
        Set(ByVal Value  As Integer)
            Me.m_Pais = Value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Contiene los nombres de las propiedades de la clase
    ''' </summary>
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const ID_Moneda As String = "ID_Moneda"
        Public Const Clave_Moneda As String = "Clave_Moneda"
        Public Const Moneda As String = "Moneda"
        Public Const Pais As String = "Pais"
    End Class

End Class
End Namespace
