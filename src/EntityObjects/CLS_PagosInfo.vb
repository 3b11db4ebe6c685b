' Describes a payment header with its total Monto and its list of detail lines. FieldNames names
' the header columns, and Details names the per-line columns that match the CLS_PagosDetallesInfo
' properties.
Namespace EntityObjects
Public Class CLS_PagosInfo
#Region "Field Names"
    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Monto As String = "Monto"
        ''' <summary>
        ''' No property in this class holds a cancellation date.
        ''' </summary>
        Public Const FechaDeCancelacion As String = "FechaCancelacio"
    End Class
    Public Class Details
        Public Const Monto As String = "Monto"
        Public Const K_Instrumento_Monetario As String = "K_Instrumento_Monetario"
        Public Const Observaciones1 As String = "Observaciones1"
        Public Const Observaciones2 As String = "Observaciones2"
        Public Const Observaciones3 As String = "Observaciones3"
        Public Const Observaciones4 As String = "Observaciones4"
    End Class

    Public Property Id As Integer
    Public Property Monto As Double
    ''' <summary>
    ''' Starts as Nothing, so callers must assign a list before adding lines through Detalle.
    ''' </summary>
    Private m_DETALLE As List(Of CLS_PagosDetallesInfo)
    Public Property Detalle() As List(Of CLS_PagosDetallesInfo)
        Get
            Return m_DETALLE
        End Get
        Set(value As List(Of CLS_PagosDetallesInfo))
            m_DETALLE = value
        End Set
    End Property

#End Region
End Class
End Namespace
