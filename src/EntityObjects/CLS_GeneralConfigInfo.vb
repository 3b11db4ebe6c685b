' Holds a single settings row keyed by Id: one Boolean flag and one Date, with their column names
' in the nested FieldName class.
Namespace EntityObjects

    Public Class CLS_GeneralConfigInfo
        ''' <summary>
        ''' Named FieldName, singular, unlike FieldNames elsewhere, and the key constant is num_Doc
        ''' rather than NUM_DOC.
        ''' </summary>
        Public Class FieldName
            Public Const Id As String = "num_Doc"
            Public Const FacturarPrimeroRecibosViejos As String = "FactRecViejos"
            Public Const UltimaActualizacionIntereses As String = "UltActInteres"
        End Class


        Public Property Id As Integer
        Public Property FacturarPrimeroRecibosViejos As Boolean
        Public Property UltimaActualizacionIntereses As Date
    End Class


End Namespace
