' Stand-in for the maker's framework (LORVAVEX.MINETRA.CoreFoundation): the eBook engine's data
' layer, which finds a book's tables in the registry and writes a document into them.
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.PROCNASA
Imports Npgsql
Imports NpgsqlTypes

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer

    Public Module ModEnums
        Public Enum FieldType
            Texto
            Numero
            Dinero
            Fecha
        End Enum
    End Module

    Public Class CLS_MAESTRA

        Private m_ConnectionString As String

        ''' <summary>
        ''' CONFIG's connection string when none is set.
        ''' </summary>
        Public Property ConnectionString As String
            Get
                If String.IsNullOrEmpty(m_ConnectionString) Then Return [GLOBAL].CONFIG.SystemConnectionString
                Return m_ConnectionString
            End Get
            Set(ByVal value As String)
                m_ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Empty for a book that is not registered.
        ''' </summary>
        Public Function GetHeaderTableName(ByVal bookName As String) As String
            Dim book As CLS_BookInfo = CLS_Book.Find(bookName, ConnectionString)
            Return If(book Is Nothing, String.Empty, book.HeaderTableName)
        End Function

    End Class

    Public NotInheritable Class Functions

        Public Shared Function GetHeaderTableName(ByVal bookName As String) As String
            Return New CLS_MAESTRA().GetHeaderTableName(bookName)
        End Function

        ''' <summary>
        ''' Writes the header row and one detail row per inner list, each with CVE_ENC = the new
        ''' header's NUM_DOC, in one transaction, and returns that NUM_DOC. Each value goes in as
        ''' text that PostgreSQL reads in its column's type; Nothing is NULL.
        ''' </summary>
        Public Shared Function InsertinBook(ByVal bookName As String, ByVal header As List(Of CLS_FieldValues), ByVal details As List(Of List(Of CLS_FieldValues))) As Integer
            Dim book As CLS_BookInfo = New CLS_Book().GetBook(bookName)
            Using cn As New NpgsqlConnection([GLOBAL].CONFIG.SystemConnectionString)
                cn.Open()
                Using transaction As NpgsqlTransaction = cn.BeginTransaction()
                    Dim numDoc As Integer = CInt(Insert(cn, book.HeaderTableName, header).ExecuteScalar())
                    For Each line As List(Of CLS_FieldValues) In details
                        Dim fields As New List(Of CLS_FieldValues)(line)
                        fields.Add(New CLS_FieldValues("CVE_ENC", CStr(numDoc), ModEnums.FieldType.Numero))
                        Insert(cn, book.DetailTableName, fields).ExecuteNonQuery()
                    Next
                    transaction.Commit()
                    Return numDoc
                End Using
            End Using
        End Function

        Private Shared Function Insert(ByVal cn As NpgsqlConnection, ByVal tableName As String, ByVal fields As List(Of CLS_FieldValues)) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand With {.Connection = cn}
            Dim names As New List(Of String)
            Dim values As New List(Of String)
            For Each field As CLS_FieldValues In fields
                names.Add(field.FieldName)
                values.Add("$" & names.Count)
                cmd.Parameters.Add(New NpgsqlParameter With {.NpgsqlDbType = NpgsqlDbType.Unknown, .Value = If(CObj(field.Value), DBNull.Value)})
            Next
            cmd.CommandText = String.Format("INSERT INTO {0} ({1}) VALUES ({2}) RETURNING NUM_DOC", tableName, String.Join(", ", names), String.Join(", ", values))
            Return cmd
        End Function

    End Class

End Namespace

Namespace LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

    Public Class CLS_FieldValues

        Public Sub New(ByVal fieldName As String, ByVal value As String, ByVal fieldType As eBook.DataLayer.ModEnums.FieldType)
            Me.FieldName = fieldName
            Me.Value = value
            Me.FieldType = fieldType
        End Sub

        Public ReadOnly Property FieldName As String
        Public ReadOnly Property Value As String
        Public ReadOnly Property FieldType As eBook.DataLayer.ModEnums.FieldType

    End Class

End Namespace
