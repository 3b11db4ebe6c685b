Imports System.IO
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

' The tests share one database, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts from Data/Datos.sql, with the framework's globals set as the calling program
''' sets them, on the database that scripts/with-postgres.sh names in INMOBILIARIA_DB.
''' </summary>
Public MustInherit Class ConDatos

    Protected Sub New()
        [GLOBAL].CONFIG = New CLS_Config With {.SystemConnectionString = Environment.GetEnvironmentVariable("INMOBILIARIA_DB")}
        [GLOBAL].gUsuario = New CLS_Usuario With {.Iniciales = "JPG"}
        Ejecutar(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "Data", "Datos.sql")))
    End Sub

    ''' <summary>
    ''' Reads the database directly, to see what a job wrote.
    ''' </summary>
    Protected Shared Function Leer(ByVal sql As String) As DataTable
        Return SqlHelper.ExecuteDatatable(sql, [GLOBAL].CONFIG.SystemConnectionString)
    End Function

    Protected Shared Sub Ejecutar(ByVal sql As String, ByVal ParamArray valores() As Object)
        Dim parametros As New Hashtable
        For i As Integer = 0 To valores.Length - 1
            parametros.Add("@p" & i, valores(i))
        Next
        SqlHelper.ExecuteNonQuery(sql, parametros, [GLOBAL].CONFIG.SystemConnectionString)
    End Sub

    ''' <summary>
    ''' The values of one column of a list, sorted.
    ''' </summary>
    Protected Shared Function Columna(ByVal tabla As DataTable, ByVal nombre As String) As String()
        Return tabla.Rows.Cast(Of DataRow).Select(Function(r) r(nombre).ToString()).OrderBy(Function(v) v).ToArray()
    End Function

End Class
