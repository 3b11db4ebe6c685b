' Holds one row with a numeric Id, string Clave and Descripcion, and an Integer
' Empresa_Inmobiliaria. Each value sits behind a pass-through property, and FieldNames gives every
' column's name.
Namespace EntityObjects

    Public Class CLS_Grupos_InmueblesInfo
        Public Class FieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Descripcion As String = "Descripcion"
            Public Const Empresa_Inmobiliaria As String = "Empresa_Inmobiliaria"
        End Class

        Private m_id As Integer
        Private m_Clave As String
        Private m_Descripcion As String
        ''' <summary>
        ''' Empresa_Inmobiliaria is an Integer, unlike the string Clave, so it reads 0 when never
        ''' set; that cannot be told apart here from an assigned 0.
        ''' </summary>
        Private m_Empresa_Inmobiliaria As Integer

        Public Property Id() As Integer
            Get
                Return Me.m_id
            End Get
            Set(ByVal value As Integer)
                Me.m_id = value
            End Set
        End Property

        ''' <summary>
        ''' Clave is kept exactly as assigned; no trimming, case change or uniqueness check happens
        ''' here.
        ''' </summary>
        Public Property Clave() As String
            Get
                Return Me.m_Clave
            End Get
            Set(ByVal value As String)
                Me.m_Clave = value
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

        Public Property Empresa_Inmobiliaria() As Integer
            Get
                Return Me.m_Empresa_Inmobiliaria
            End Get
            Set(ByVal value As Integer)
                Me.m_Empresa_Inmobiliaria = value
            End Set
        End Property
    End Class

End Namespace
