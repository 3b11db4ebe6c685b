' Loads the general-configuration record from the ConfiguracionGeneral book. The constructor
' copies the global system connection string into ConnectionString when one is configured.
' GetGeneralConfig passes that string both to CLS_MAESTRA, to resolve the header table, and to the
' query, so changing ConnectionString after construction redirects both. Only the first row with
' num_doc > 0 is mapped.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

Namespace DataLayer


    Public Class CLS_GeneralConfigDAL

        Public Const BookName = "ConfiguracionGeneral"

        Public Property ConnectionString As String

        ''' <summary>
        ''' If CONFIG is missing or its connection string is empty, ConnectionString stays Nothing,
        ''' and callers must set it before calling GetGeneralConfig.
        ''' </summary>
        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing AndAlso Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then
                Me.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            Else
            End If
        End Sub

        Public Function GetGeneralConfig() As CLS_GeneralConfigInfo

            Dim returnValue As CLS_GeneralConfigInfo = Nothing
            Dim management As CLS_MAESTRA = New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
            Dim tableName As String = management.GetHeaderTableName(CLS_GeneralConfigDAL.BookName)

            ' A missing table throws, while a table with no qualifying rows returns Nothing.
            If Not String.IsNullOrEmpty(tableName) Then

                Dim strSQL As String = String.Format("select * from {0} where num_doc > 0;", tableName)
                Dim dtb As DataTable = SqlHelper.ExecuteDatatable(strSQL, Me.ConnectionString)

                If Not dtb Is Nothing AndAlso dtb.Rows.Count > 0 Then
                    returnValue = GetGeneralConfig(dtb.Rows(0))
                Else
                End If

            Else
                Throw New Exception(String.Format("No encontré el book {0}.", CLS_GeneralConfigDAL.BookName))
            End If

            Return returnValue

        End Function

        Private Function GetGeneralConfig(ByVal Row As DataRow) As CLS_GeneralConfigInfo

            If Not Row Is Nothing Then
                Dim returnValue As New CLS_GeneralConfigInfo
                With returnValue

                    If Not IsDBNull(Row("num_Doc")) Then .Id = CType(Row("num_Doc"), Integer)
                    ' FacturarPrimeroRecibosViejos is only ever set to True here, when
                    ' FactRecViejos equals 1. Otherwise it keeps the entity's default.
                    If Not IsDBNull(Row("FactRecViejos")) AndAlso Row("FactRecViejos") = 1 Then .FacturarPrimeroRecibosViejos = True

                End With
                Return returnValue
            Else
                Throw New ArgumentNullException("No ha especificado los datos para obtener la configuración general.")
            End If

        End Function

    End Class

End Namespace
