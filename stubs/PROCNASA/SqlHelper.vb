' Stand-in for the maker's framework (LORVAVEX.PROCNASA.DataAccess): runs the library's SQL on
' PostgreSQL through Npgsql, in place of the SQL Server that the library was written for.
Imports System.Text.RegularExpressions
Imports Npgsql

Namespace LORVAVEX.PROCNASA.DataAccess

    Public NotInheritable Class SqlHelper

        Public Shared Function ExecuteDatatable(ByVal sql As String, ByVal connectionString As String) As DataTable
            Return ExecuteDatatable(sql, Nothing, connectionString)
        End Function

        Public Shared Function ExecuteDatatable(ByVal sql As String, ByVal parameters As Hashtable, ByVal connectionString As String) As DataTable
            Using cn As New NpgsqlConnection(connectionString), adapter As New NpgsqlDataAdapter(Command(sql, parameters, cn))
                Dim table As New DataTable
                adapter.Fill(table)
                Return table
            End Using
        End Function

        Public Shared Function ExecuteScalar(ByVal sql As String, ByVal connectionString As String) As Object
            Return ExecuteScalar(sql, Nothing, connectionString)
        End Function

        Public Shared Function ExecuteScalar(ByVal sql As String, ByVal parameters As Hashtable, ByVal connectionString As String) As Object
            Using cn As New NpgsqlConnection(connectionString), cmd As NpgsqlCommand = Command(sql, parameters, cn)
                cn.Open()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Returns the number of rows changed.
        ''' </summary>
        Public Shared Function ExecuteNonQuery(ByVal sql As String, ByVal parameters As Hashtable, ByVal connectionString As String) As Integer
            Using cn As New NpgsqlConnection(connectionString), cmd As NpgsqlCommand = Command(sql, parameters, cn)
                cn.Open()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' Each key names a parameter of the procedure, with or without the leading @.
        ''' </summary>
        Public Shared Sub ExecuteStoredProcedure(ByVal name As String, ByVal parameters As Hashtable, ByVal connectionString As String)
            Dim arguments As New List(Of String)
            For Each key As Object In parameters.Keys
                arguments.Add(String.Format("{0} => @{0}", ParameterName(key)))
            Next
            ExecuteNonQuery(String.Format("CALL {0}({1})", name, String.Join(", ", arguments)), parameters, connectionString)
        End Sub

        ''' <summary>
        ''' Maps the two forms of SQL Server's dialect that PostgreSQL lacks; nothing else is
        ''' rewritten.
        ''' </summary>
        Private Shared Function Command(ByVal sql As String, ByVal parameters As Hashtable, ByVal cn As NpgsqlConnection) As NpgsqlCommand
            sql = Regex.Replace(sql, "\bCONVERT\s*\(\s*int\s*,\s*([^()]+?)\s*\)", "CAST($1 AS int)", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "\bisnull\s*\(", "coalesce(", RegexOptions.IgnoreCase)
            Dim cmd As New NpgsqlCommand(sql, cn)
            If parameters IsNot Nothing Then
                For Each entry As DictionaryEntry In parameters
                    cmd.Parameters.AddWithValue(ParameterName(entry.Key), If(entry.Value, DBNull.Value))
                Next
            End If
            Return cmd
        End Function

        Private Shared Function ParameterName(ByVal key As Object) As String
            Return CStr(key).TrimStart("@"c)
        End Function

    End Class

End Namespace
