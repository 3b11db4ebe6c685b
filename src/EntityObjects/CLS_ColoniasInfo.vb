' Carries one record with an integer Id, string Clave, Nombre and CodigoPostal, and an integer
' Poblacion, each stored in a private field behind a property that reads and writes it unchecked.
' The nested FieldNames constants give the column each property pairs with.
Namespace EntityObjects
Public Class CLS_ColoniasInfo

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

        Private m_Nombre As String
        Public Property Nombre() As String
            Get
                Return m_Nombre
            End Get
            Set(ByVal value As String)
                m_Nombre = value
            End Set
        End Property

        ''' <summary>
        ''' CodigoPostal is a String, so its value is kept as text and never parsed as a number.
        ''' </summary>
        Private m_CodigoPostal As String
        Public Property CodigoPostal() As String
            Get
                Return m_CodigoPostal
            End Get
            Set(ByVal value As String)
                m_CodigoPostal = value
            End Set
        End Property

        ''' <summary>
        ''' Poblacion is an Integer, so it holds a number rather than a name, and an unset value
        ''' reads as 0.
        ''' </summary>
        Private m_Poblacion As Integer
        Public Property Poblacion() As Integer
            Get
                Return m_Poblacion
            End Get
            Set(ByVal value As Integer)
                m_Poblacion = value
            End Set
        End Property

        Public Class FieldNames
            ''' <summary>
            ''' Id pairs with NUM_DOC, while every other constant matches its property's name.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Nombre As String = "Nombre"
            Public Const CodigoPostal As String = "CodigoPostal"
            Public Const Poblacion As String = "Poblacion"
        End Class
    End Class
End Namespace
