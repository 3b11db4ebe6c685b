' One payment line: the Integer key of its instrument, the amount and four notes, with column
' names kept in CLS_PagosInfo.Details.
Namespace EntityObjects
Public Class CLS_PagosDetallesInfo

    Public Property K_Instrumento_Monetario As Integer
    Public Property Monto As Double
    Public Property Observaciones1 As String
    Public Property Observaciones2 As String
    Public Property Observaciones3 As String
    Public Property Observaciones4 As String

End Class
End Namespace
