' Holds a record's numeric key, its Clave code and its Nombre text in private fields behind plain
' get/set properties, with FieldNames giving the matching column names.
Namespace EntityObjects

Public Class CLS_EjecutivosInfo

#Region "Constantes"
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const Nombre As String = "Nombre"
    End Class
#End Region

#Region "Variables"
    ''' <summary>
    ''' Fields start as 0 and Nothing; the setters store whatever is assigned, including Nothing or
    ''' an empty string, without checks.
    ''' </summary>
    Private m_id As Integer
    Private m_Clave As String
    Private m_Nombre As String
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

#End Region

End Class

End Namespace
