' Updates the SAT control status of a payment receipt through the stored procedure
' usp_ActualizaEstatusControlSAT, using the system connection string captured when the object is
' constructed.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports System.Data.Common
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.PROCNASA.Reports
Imports LORVAVEX.PROCNASA.DataAccess

Namespace DataLayer
    Public Class CLS_PagosSATDAL
        Public Const BookName As String = "EstatusSAT"
        Public Property ConnectionString As String
        Public Sub New()
            ' ConnectionString stays Nothing when CONFIG is missing or its connection string is
            ' empty; the public property lets a caller set it before calling UpdatePagoSAT.
            If (CONFIG IsNot Nothing) AndAlso (Not String.IsNullOrEmpty(CONFIG.SystemConnectionString)) Then
                ConnectionString = CONFIG.SystemConnectionString
            End If
        End Sub
        Public Function UpdatePagoSAT(ByVal NoRecibo As Int32, ByVal ControlSAT As Int32) As Boolean
            Dim ht As New Hashtable
            ht.Add("@NoRecibo", NoRecibo)
            ht.Add("ControlSAT", ControlSAT)
            SqlHelper.ExecuteStoredProcedure("usp_ActualizaEstatusControlSAT", ht, ConnectionString)
            ' The result is always True; it does not reflect anything returned by the procedure.
            Return (True)
        End Function
    End Class
End Namespace
