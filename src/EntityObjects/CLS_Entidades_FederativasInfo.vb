' Represents one row with a numeric Id and four string attributes, Clave, Nombre, Abreviacion and
' Pais. Each attribute sits in a private field behind a pass-through property, and FieldNames
' gives the column names. Pais is a String, not a numeric key, so it carries whatever text is
' assigned.
Namespace EntityObjects

    Public Class CLS_Entidades_FederativasInfo

#Region "Constantes"
        Public Class FieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Nombre As String = "Nombre"
            Public Const Abreviacion As String = "Abreviacion"
            Public Const Pais As String = "Pais"
        End Class
#End Region

#Region "Variables"
        ''' <summary>
        ''' Setters assign without validation, so Clave may be empty or repeated across instances;
        ''' nothing here enforces uniqueness.
        ''' </summary>
        Private m_id As Integer
        Private m_Clave As String
        Private m_Nombre As String
        Private m_Abreviacion As String
        Private m_Pais As String
#End Region

#Region "Propiedades"

        Public Property Id() As Integer
            Get
                Return Me.m_id
            End Get
            Set(ByVal value As Integer)
                Me.m_id = value
            End Set
        End Property


        ''' <summary>
        ''' Clave is a String, so ordering by it is textual: under ordinal comparison "10" sorts
        ''' before "9", and a leading zero as in "09" is kept.
        ''' </summary>
        Public Property Clave() As String
            Get
                Return Me.m_Clave
            End Get
            Set(ByVal value As String)
                Me.m_Clave = value
            End Set
        End Property


        Public Property Nombre() As String
            Get
                Return Me.m_Nombre
            End Get
            Set(ByVal value As String)
                Me.m_Nombre = value
            End Set
        End Property


        Public Property Abreviacion() As String
            Get
                Return Me.m_Abreviacion
            End Get
            Set(ByVal value As String)
                Me.m_Abreviacion = value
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

#End Region

    End Class

End Namespace
