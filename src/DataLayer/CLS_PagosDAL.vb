' Saves a payment as a new document in the Pagos book. The header fields and one field list per
' detail line are built as CLS_FieldValues entries (field name, value as a string, field type).
' Both are then passed to InsertinBook, and the integer it returns is handed back to the caller.
Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects


Namespace DataLayer

    Public Class CLS_PagosDAL
        Public Const BookName As String = "Pagos"
        Public Const HeaderTableName As String = "Pagos"

        Public Function InsertarPagos(ByVal PagosInfo As CLS_PagosInfo) As Integer
            Try

                ' The header carries a single field, Monto.
                Dim CamposMovimientos As New List(Of CLS_FieldValues)

                ' Values travel as strings; the FieldType argument (Dinero, Numero, Texto) tells
                ' InsertinBook how each one is to be treated.
                CamposMovimientos.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Monto", CStr(PagosInfo.Monto), CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Dinero))

                ' One inner list per detail line, in the same order as PagosInfo.Detalle.
                Dim ListaDetallesMovimientos As New List(Of List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues))


                ' Each detail line becomes its own field list. If Detalle has no items, an empty
                ' detail list is passed to InsertinBook.
                For Each Detalle As CLS_PagosDetallesInfo In PagosInfo.Detalle
                    Dim DetalleMovimientos As New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)


                    ' The instrument key links the detail line to a record of the Inst_Monetario
                    ' book and is sent as a number.
                    DetalleMovimientos.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("K_Instrumento_Monetario", CStr(Detalle.K_Instrumento_Monetario), CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Numero))
                    DetalleMovimientos.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Monto", CStr(Detalle.Monto), CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Dinero))
                    DetalleMovimientos.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones1", Detalle.Observaciones1, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Texto))
                    DetalleMovimientos.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones2", Detalle.Observaciones2, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Texto))
                    DetalleMovimientos.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones3", Detalle.Observaciones3, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Texto))
                    DetalleMovimientos.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues("Observaciones4", Detalle.Observaciones4, CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.Texto))
                    ListaDetallesMovimientos.Add(DetalleMovimientos)
                Next

                ' The header list and the detail lists are handed to InsertinBook together in a
                ' single call.
                Dim Docto As Integer = CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(BookName, CamposMovimientos, ListaDetallesMovimientos)

                Return Docto

            Catch ex As Exception
                Throw ex
            End Try
        End Function

    End Class

End Namespace
