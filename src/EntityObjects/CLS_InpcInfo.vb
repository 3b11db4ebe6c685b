' Holds one dated record: an Id, a Clave, a Descripcion, a Double Factor and a Date Fecha. Each
' value is kept in a private field behind a plain property, with FieldNames giving the column
' names.
Namespace EntityObjects
Public Class CLS_INPCInfo

    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const Descripcion As String = "Descripcion"
        Public Const Factor As String = "Factor"
        Public Const Fecha As String = "Fecha"
    End Class

    Private m_id As Integer
    Private m_Clave As String
    Private m_Descripcion As String
    ''' <summary>
    ''' Factor is a Double, so it keeps fractions but not exact decimals; Fecha stays Date.MinValue
    ''' when never set, which callers can test to detect an unassigned date.
    ''' </summary>
    Private m_Factor As Double
    Private m_Fecha As Date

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

    Public Property Factor() As Double
        Get
            Return Me.m_Factor
        End Get
        Set(ByVal value As Double)
            Me.m_Factor = value
        End Set
    End Property


    Public Property Fecha() As Date
        Get
            Return Me.m_Fecha
        End Get
        Set(ByVal value As Date)
            Me.m_Fecha = value
        End Set
    End Property

End Class
End Namespace
