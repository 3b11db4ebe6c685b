' Holds only column-name constants for contract movements and declares no properties. FieldName
' covers the contract header, keyed by NUM_DOC and NumeroContrato, and DetailFieldName covers each
' movement row.
Namespace EntityObjects
Public Class CLS_MovimientosContratoInfo
#Region "Field Names"
    ''' <summary>
    ''' Named FieldName in the singular, unlike the FieldNames classes in the other entity files.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const NumeroContrato As String = "NumeroContrato"
    End Class
    Public Class DetailFieldName
        Public Const Fecha As String = "Fecha"
        Public Const Clave As String = "Clave"
        Public Const Concepto As String = "Concepto"
        Public Const Descripcion As String = "Descripcion"
        Public Const FechaVence As String = "FechaVence"
        Public Const Cargo As String = "Cargo"
        Public Const Credito As String = "Credito"
        Public Const FolioAgrupacion As String = "FolioAgrupacion"
        Public Const IVA As String = "IVA"
        Public Const Total As String = "Total"
        Public Const FechaOriginal As String = "FechaOriginal"
        ''' <summary>
        ''' The constant is named Estatus, but its column string is EstatusMov.
        ''' </summary>
        Public Const Estatus As String = "EstatusMov"
    End Class
#End Region
End Class
End Namespace
