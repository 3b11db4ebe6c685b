' Finds the movement document linked to a contract. The header table name of the
' MovimientosContrato book is looked up through CLS_MAESTRA, and a scalar query then returns the
' num_doc whose NumeroContrato equals the given contract id.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Namespace DataLayer

    Public Class CLS_MovimientosContratoDAL
        Public Const BookName As String = "MovimientosContrato"

        Public Function GetIdMovtosxContrato(ByVal IdContrato As Integer) As Integer
            Dim HeaderTableName As String
            Dim oMaestra As New CLS_MAESTRA

            'Leer un registro
            HeaderTableName = oMaestra.GetHeaderTableName(BookName)
            ' An empty or missing header table name means the book is not set up, so the code
            ' throws instead of querying.
            If Not String.IsNullOrEmpty(HeaderTableName) Then
                Dim Sql As String = String.Format("select isnull(num_doc,0) as num_doc from {0} where {1} = {2} and num_doc > 0;", _
                                       HeaderTableName, _
                                       "NumeroContrato", _
                                       IdContrato)
                ' ExecuteScalar yields the first column of the first row; if several documents
                ' match, only one of them is returned.
                Dim oData = PROCNASA.DataAccess.SqlHelper.ExecuteScalar(Sql, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                ' With no matching row or a non-numeric value, the result is 0, so 0 means no
                ' movement document was found.
                If oData Is Nothing OrElse IsDBNull(oData) OrElse Not IsNumeric(oData) Then
                    Return 0
                Else
                    Return CInt(oData)
                End If
            Else
                Throw New Exception(String.Format("No encontré la tabla de encabezado del book [{0}].", BookName))
            End If
        End Function

    End Class

End Namespace
