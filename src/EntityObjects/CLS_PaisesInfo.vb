' Describes one country by Id, Clave and Descripcion, with FieldNames giving the column strings
' and Id mapping to NUM_DOC.
Namespace EntityObjects
Public Class CLS_PaisesInfo

#Region "Field Names"
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const Descripcion As String = "Descripcion"
    End Class
    Public Property Id As Integer
    Public Property Clave As String
    Public Property Descripcion As String

#End Region
End Class
End Namespace
