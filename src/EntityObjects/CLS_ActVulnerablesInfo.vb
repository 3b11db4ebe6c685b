' Carries one record with an integer Id and string Clave and Descripcion, each stored in a private
' field behind a property that reads and writes it unchecked. The nested FieldNames constants give
' the column each property pairs with.
Namespace EntityObjects
Public Class CLS_ActVulnerablesInfo

        Private m_id As Integer
        Public Property Id() As Integer
            Get
                Return m_id
            End Get
            Set(ByVal value As Integer)
                m_id = value
            End Set
        End Property

        Private m_Clave As String
        Public Property Clave() As String
            Get
                Return m_Clave
            End Get
            Set(ByVal value As String)
                m_Clave = value
            End Set
        End Property

        Private m_Descripcion As String
        Public Property Descripcion() As String
            Get
                Return m_Descripcion
            End Get
            Set(ByVal value As String)
                m_Descripcion = value
            End Set
        End Property

        Public Class FieldNames
            ''' <summary>
            ''' Id pairs with the NUM_DOC column, the same column the data-layer queries read,
            ''' rather than a column named Id.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Descripcion As String = "Descripcion"
        End Class
    End Class
End Namespace
