' Defines only column names, NUM_DOC, NombreComercial and RazonSocial; the outer class has no
' fields or properties.
Namespace EntityObjects

    Public Class CLS_EmpresasInfo

        Public Class FieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const NombreComercial As String = "NombreComercial"
            Public Const RazonSocial As String = "RazonSocial"
        End Class


    End Class


End Namespace
