Namespace EntityObjects

    ''' <summary>
    ''' Plain holder for one decision-catalog row. Each property only reads or writes its backing
    ''' field with no checks, so a new instance has Id 0 and Clave and Descripcion Nothing until
    ''' they are set.
    ''' </summary>
    Public Class CLS_DecisionInfo

        ''' <summary>
        ''' Column names for the decision catalog. Only Id maps to a column with a different name.
        ''' </summary>
        Public Class FieldNames
            ''' <summary>
            ''' The column name NUM_DOC differs from the property name Id, so column lookups should
            ''' use this constant rather than the property name.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Descripcion As String = "Descripcion"
        End Class

        Private m_id As Integer
        Private m_Clave As String
        Private m_Descripcion As String

        ''' <summary>
        ''' Zero is both the unset default and a valid Integer, so it cannot mark a missing id.
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return Me.m_id
            End Get
            Set(ByVal value As Integer)
                Me.m_id = value
            End Set
        End Property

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

    End Class

End Namespace
