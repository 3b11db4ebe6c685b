' Stand-in for the maker's framework (LORVAVEX.MINETRA.CoreFoundation): the eBook engine's default
' client book, kept in the table eClient (stubs/Database/Framework.sql).
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks

    Public Class CLS_ClientInfo
        Public Property Id As Long
        Public Property RazonSocial As String
        Public Property NombreComercial As String
        Public Property RFC As String
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks

    Public Class Client

        ''' <summary>
        ''' Nothing when no client has that NUM_DOC.
        ''' </summary>
        Public Function GetClient(ByVal id As Long) As CLS_ClientInfo
            Dim table As DataTable = SqlHelper.ExecuteDatatable("SELECT NUM_DOC, RazonSocial, NombreComercial, RFC FROM eClient WHERE NUM_DOC = @Id",
                                                                New Hashtable From {{"Id", id}}, [GLOBAL].CONFIG.SystemConnectionString)
            If table.Rows.Count = 0 Then Return Nothing
            Dim row As DataRow = table.Rows(0)
            Return New CLS_ClientInfo With {.Id = CLng(row("NUM_DOC")),
                                            .RazonSocial = row("RazonSocial").ToString(),
                                            .NombreComercial = row("NombreComercial").ToString(),
                                            .RFC = row("RFC").ToString()}
        End Function

    End Class

End Namespace
