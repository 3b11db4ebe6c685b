' Holds one Tipos_Cobros record: an Integer Id and the Strings Clave, Descripcion and Tipo, each
' read and written directly. FieldNames holds one constant per property, with Id's value being
' "NUM_DOC".
Namespace EntityObjects
Public Class CLS_Tipos_CobrosInfo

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
    Dim m_Descripcion As String

    Public Property Descripcion()As String
        Get
            Return Me.m_Descripcion
        End Get
        Set(ByVal Value  As String)
            Me.m_Descripcion = Value
        End Set
    End Property
    ''' <summary>
    ''' Tipo is free text, so no member restricts it to a set of values, and it defaults to Nothing.
    ''' </summary>
    Dim m_Tipo As String

    Public Property Tipo()As String
        Get
            Return Me.m_Tipo
        End Get
        Set(ByVal Value  As String)
            Me.m_Tipo = Value
        End Set
    End Property

 
#End Region

    ''' <summary>
    ''' Contiene los nombres de las propiedades de la clase
    ''' </summary>
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const Descripcion As String = "Descripcion"
        Public Const Tipo As String = "Tipo"
    End Class

End Class
End Namespace
