' Describes one monetary instrument as plain settable properties with no logic of their own. The
' nested FieldNames class holds a column-name string for each property, and the string for Id is
' NUM_DOC rather than Id.
Namespace EntityObjects
Public Class CLS_Instrumento_MonetarioInfo
#Region "Field Names"
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const Descripcion As String = "Descripcion"
        Public Const Observaciones1 As String = "Observaciones1"
        Public Const Observaciones2 As String = "Observaciones2"
        Public Const Observaciones3 As String = "Observaciones3"
        Public Const Observaciones4 As String = "Observaciones4"
        Public Const Tipo As String = "Tipo"
        Public Const ClaveSAT As String = "ClaveSAT"
    End Class
    ''' <summary>
    ''' This is an Integer, while every other property in this class is a String.
    ''' </summary>
    Public Property Id As Integer
    Public Property Clave As String
    Public Property ClaveSAT As String
    Public Property Descripcion As String
    Public Property Observaciones1 As String
    Public Property Observaciones2 As String
    Public Property Observaciones3 As String
    Public Property Observaciones4 As String
    Public Property Tipo As String
#End Region
End Class
End Namespace
