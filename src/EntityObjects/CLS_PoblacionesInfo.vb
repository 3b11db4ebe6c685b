' Describes one town by Id, Clave, Nombre, Abreviacion and its Entidad_Federativa, with FieldNames
' giving the column strings and Id mapping to NUM_DOC.
Namespace EntityObjects
Public Class CLS_PoblacionesInfo

#Region "Field Names"
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const Nombre As String = "Nombre"
        Public Const Abreviacion As String = "Abreviacion"
        Public Const Entidad_Federativa As String = "Entidad_Federativa"
    End Class
    Public Property Id As Integer
    Public Property Clave As String
    Public Property Nombre As String
    Public Property Abreviacion As String
    ''' <summary>
    ''' Held as an Integer, not as a name string.
    ''' </summary>
    Public Property Entidad_Federativa As Integer

#End Region
End Class
End Namespace
