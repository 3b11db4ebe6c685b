' Stand-in for the maker's framework (LORVAVEX.MINETRA.CoreFoundation): the eBook engine's registry
' of books, kept in the table eBooks (stubs/Database/Framework.sql).
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

    Public Class CLS_BookInfo
        Public Property Name As String
        Public Property Description As String
        Public Property HeaderTableName As String
        Public Property DetailTableName As String
    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

    Public Class CLS_Book

        ''' <summary>
        ''' Nothing for a book that is not registered.
        ''' </summary>
        Public Function GetBook(ByVal bookName As String) As CLS_BookInfo
            Return Find(bookName, [GLOBAL].CONFIG.SystemConnectionString)
        End Function

        Friend Shared Function Find(ByVal bookName As String, ByVal connectionString As String) As CLS_BookInfo
            Dim table As DataTable = SqlHelper.ExecuteDatatable("SELECT HeaderTableName, DetailTableName FROM eBooks WHERE BookName = @BookName",
                                                                New Hashtable From {{"BookName", bookName}}, connectionString)
            If table.Rows.Count = 0 Then Return Nothing
            Return New CLS_BookInfo With {.Name = bookName,
                                          .HeaderTableName = table.Rows(0)("HeaderTableName").ToString(),
                                          .DetailTableName = table.Rows(0)("DetailTableName").ToString()}
        End Function

    End Class

End Namespace
