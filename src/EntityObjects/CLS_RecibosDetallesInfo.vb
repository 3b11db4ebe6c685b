' Describes one receipt line, linked to its header by IdENC (column CVE_ENC) and identified by Id
' (column NUM_DOC), plus two extra codes for fiscal receipts.
Namespace EntityObjects
Public Class CLS_RecibosDetallesInfo
#Region "Field Names"
    Public Class FieldNames
        Public Const idENC As String = "CVE_ENC"
        Public Const Id As String = "NUM_DOC"

        Public Const ClaveProducto As String = "ClaveProducto"
        Public Const Medida As String = "Medida"
        Public Const Descripcion As String = "Descripcion"
        Public Const Cantidad As String = "Cantidad"
        Public Const ValorUnitario As String = "ValorUnitario"
        Public Const Importe As String = "Importe"
        Public Const CuentaPredial As String = "CuentaPredial"
    End Class
    Public Property IdENC As Integer
    Public Property Id As Integer
    Public Property ClaveProducto As String
    Public Property Medida As String
    Public Property Descripcion As String
    Public Property Cantidad As Double
    Public Property ValorUnitario As Double
    ''' <summary>
    ''' Stored, not computed: with Cantidad 2 and ValorUnitario 10.5, Importe stays 0 until a caller
    ''' sets it, for example to 21.
    ''' </summary>
    Public Property Importe As Double
    Public Property CuentaPredial As String
#End Region
#Region "Comprobantes Fiscales"
    ''' <summary>
    ''' Neither this property nor ClaveUnidad has a constant in FieldNames.
    ''' </summary>
    Public Property CveProdServ As String
    Public Property ClaveUnidad As String
#End Region
End Class
End Namespace
