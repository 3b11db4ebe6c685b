Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.InmobiliariaCore.DataLayer
Imports LORVAVEX.MINETRA.InmobiliariaCore.EntityObjects


Namespace BusinessLayer

    ' Libro para Facturacion Electronica - Recibos de Arrendamiento
    Public Class CLS_RecibosBAL


#Region "Declaraciones"

        ''' <summary>
        ''' Public, so other code can refer to this book by the same name the structure is built
        ''' with.
        ''' </summary>
        Public Const BookName As String = "Recibos"
        Private Const TemplateVersion As String = "3.6.6.9"
        ''' <summary>
        ''' Set once in New. Only insertarFactura and InsertarPago use this field.
        ''' </summary>
        Private ReciboDAL As CLS_RecibosDAL

#End Region


        ''' <summary>
        ''' Runs before any other instance method, so insertarFactura and InsertarPago find
        ''' ReciboDAL set. BuscarDetallesRecibos, actualizarPagoDeRecibo, consultarRecibos and
        ''' GetMetodoDePagoDelRecibo each make their own CLS_RecibosDAL instead. GetBookStructure
        ''' and GetTemplateFieldCollection use no data layer at all. If the CLS_RecibosDAL
        ''' constructor throws, the exception leaves New and no CLS_RecibosBAL object is produced,
        ''' so no half-built instance can reach those two methods.
        ''' </summary>
        Public Sub New()
            ' The instance made here is the one insertarFactura and InsertarPago call.
            ReciboDAL = New CLS_RecibosDAL()
        End Sub


#Region "Definicion del Libro"


#Region "ID del Libro"

        ''' <summary>
        ''' Obtiene la estructura del libro.
        ''' </summary>
        ''' <param name="AssemblyName">Nombre del proyecto.</param>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure

            ' This stays Nothing only when an exception is raised. The Catch always rethrows, so
            ' the function never returns Nothing.
            Dim BookStructure As CLS_BookStructure = Nothing
            ' Built inside the Try and handed to the CLS_BookStructure constructor. Because it is
            ' a local, every call to GetBookStructure makes a new book info, and no two structures
            ' share one.
            Dim oBookInfo As CLS_BookInfo
            ' The book's one template. It gets its Description from BookName and its field list
            ' from GetTemplateFieldCollection, so the book, its template and every field in it are
            ' defined in this class.
            Dim oTemplates As CLS_Template
            ' Assigned only in the Catch, where it becomes the text of the wrapping exception. On
            ' the success path it is never read.
            Dim message As String

            ' The Try covers every step, including the long field build in
            ' GetTemplateFieldCollection. A failure in any of them therefore comes out with the
            ' GetBookStructure prefix: a setter that throws with the message bad value reaches the
            ' caller as GetBookStructure: bad value, with the setter's exception as
            ' InnerException.
            Try
                ' A new object on every call. The With block that follows fills it before it is
                ' passed to CLS_BookStructure.
                oBookInfo = New CLS_BookInfo
                ' Only Description and Name are set here. Any other CLS_BookInfo property keeps
                ' whatever its constructor gives it.
                With oBookInfo
                    ' BookName is used as both the book's Name and its Description, and as the
                    ' template description below. Changing the constant changes all three.
                    .Description = BookName
                    .Name = BookName
                End With ' oBookInfo


                ' The template is created before its field list is built. If
                ' GetTemplateFieldCollection throws, this half-filled object is dropped along with
                ' the book info, and the Catch rethrows, so no partial structure leaves the
                ' method.
                oTemplates = New CLS_Template
                ' Like the book info, the template gets just two assignments here: Description and
                ' Fields.
                With oTemplates
                    .Description = BookName
                    ' The fields come from a fresh GetTemplateFieldCollection call, so each book
                    ' structure gets its own collection.
                    .Fields = GetTemplateFieldCollection()
                End With 'oTemplate


                ' The assembly name from the caller goes straight into the structure. No check for
                ' an empty or Nothing value is made here.
                BookStructure = New CLS_BookStructure(AssemblyName, oBookInfo, _
                                                      "Book para la captura de recibos.", _
                                                      oTemplates)

            Catch ex As Exception
                ' Puts the method name in front of the original message. The original exception is
                ' kept as InnerException, so its type and stack trace are still available to
                ' whoever catches this.
                message = String.Format("GetBookStructure: {0}", ex.Message)
                ' Every failure reaches the caller as a plain Exception, whatever the original
                ' type was.
                Throw New Exception(message, ex)
            End Try


            ' The returned structure holds, in constructor order, the caller's AssemblyName, the
            ' book info, the fixed description text and the template with its full field list.
            Return BookStructure

        End Function

#End Region


#Region "Template de Encabezado"

        ''' <summary>
        ''' Builds the full field list for the book. Header fields use SectionType "E" and detail
        ''' fields use "D". Letter gives a field the name its formulas use, and CalculationOrder
        ''' ranks the computed fields so that each one is computed after the fields it reads.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            ' The Add calls below run in the order they are written. Header fields (SectionType E,
            ' TabIndex 5 to 520) come first, then detail fields (SectionType D, TabIndex 1000
            ' upward), so code that walks the collection meets every header field before any
            ' detail field.
            Dim TemplateFields As New CLS_Template_Field_Collection
            ' One variable is reused for every field. After each Add the collection holds the
            ' object, and the variable is then pointed at the next new instance.
            Dim TemplateField As CLS_Template_Fields

            ' Editable por el usuario
            ' -----------------------

            TemplateField = New CLS_Template_Fields
            ' Header fields are added in the order they should tab. TabIndex goes up in steps of
            ' 5, from 5 here to 520 at the last header field.
            With TemplateField
                ' Coord_X 45 is the left column of the visible header layout, and Coord_Y 2 puts
                ' this field on the top row, above NombreComercial at 45. The later visible fields
                ' line up in three columns near X 45, 336 and 633.
                .Coord_X = 45
                .Coord_Y = 2
                .Description = "Expedido en"
                .FieldName = "ExpedidoEn"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 50
                ' An empty Letter keeps the field out of the formula system. The formulas in this
                ' template name fields only by Letter, so none of them can read ExpedidoEn or any
                ' other field whose Letter is empty.
                .Letter = ""
                .Read_Only = False
                ' The c suffix makes this a Char literal, so SectionType takes a single character
                ' rather than a String. Every header field uses E and every detail field uses D.
                .SectionType = "E"c
                .TabIndex = 5
                .Width = 112
                ' This is the only field in the template that sets BaseField.
                .BaseField = 1
            End With
            TemplateFields.Add(TemplateField)


            ' Each block assigns a new CLS_Template_Fields before its With. Without that, the same
            ' object would be added again, and the settings that follow would overwrite the entry
            ' already in the collection.
            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Coord_X 889 is the column used by the hidden Exp fields. Their Coord_Y values
                ' run 8, 27, 45, 64, 83, 102, 121, 140, 159 and 178, roughly 19 apart, in the same
                ' order as their TabIndex values 10 to 55.
                .Coord_X = 889
                .Coord_Y = 8
                ' Description is display text and FieldName the identifier. They differ here
                ' (Calle against ExpCalle), so the same Description appears twice in the template:
                ' once on this hidden field and once on the shown Calle field.
                .Description = "Calle"
                .FieldName = "ExpCalle"
                .FieldType = "TEXTO"
                .Hide = True
                ' Length 80 here, while the shown Calle field further down uses 100.
                .Length = 80
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 10
                ' Width 300 is set only on this Exp field. The other Exp fields use 112.
                .Width = 300
            End With
            TemplateFields.Add(TemplateField)

            ' Same pattern: a new instance before each With keeps every entry in the collection
            ' separate.
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 889
                .Coord_Y = 27
                .Description = "NoExteror"
                ' The Exp fields repeat the names of the shown address fields with an Exp prefix.
                ' ExpNoExterior pairs with NoExterior, ExpColonia with Colonia and so on, and each
                ' pair has the same Length except Calle, which has 80 against 100.
                .FieldName = "ExpNoExterior"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 30
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 15
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 889
                ' Coord_Y 45 continues the hidden column at 889, one step under ExpNoExterior at
                ' 27.
                .Coord_Y = 45
                .Description = "NoInterior"
                .FieldName = "ExpNoInterior"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 30
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 20
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 889
                .Coord_Y = 64
                .Description = "Referencia"
                .FieldName = "ExpReferencia"
                .FieldType = "TEXTO"
                .Hide = True
                ' Length 60, the same as the shown Referencia field at TabIndex 95.
                .Length = 60
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 25
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 889
                .Coord_Y = 83
                .Description = "Colonia"
                .FieldName = "ExpColonia"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 80
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 30
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 889
                .Coord_Y = 102
                ' ExpLocalidad, ExpMunicipio, ExpEstado and ExpPais share Length 60 and Width 112.
                ' Only their Coord_Y and TabIndex differ, each moving down one step of the 889
                ' column.
                .Description = "Localidad"
                .FieldName = "ExpLocalidad"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 60
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 35
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 889
                .Coord_Y = 121
                .Description = "Municipio"
                .FieldName = "ExpMunicipio"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 60
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 40
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 889
                .Coord_Y = 140
                .Description = "Estado"
                .FieldName = "ExpEstado"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 60
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 45
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 889
                .Coord_Y = 159
                .Description = "Pais"
                .FieldName = "ExpPais"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 60
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 50
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 889
                .Coord_Y = 178
                .Description = "CodigoPostal"
                .FieldName = "ExpCodigoPostal"
                .FieldType = "TEXTO"
                .Hide = True
                ' Length 10 is the shortest of the Exp fields and matches the shown CodigoPostal
                ' at TabIndex 125.
                .Length = 10
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 55
                .Width = 112
            End With
            ' Last of the Exp fields. TabIndex 55 closes that run before RFC at 60.
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' RFC and ClaveCliente share the position (245, 26) and are both hidden. They
                ' differ in Length, 20 here against 50, and neither has a Letter, so no formula
                ' reads them.
                .Coord_X = 245
                .Coord_Y = 26
                .Description = "RFC"
                .FieldName = "RFC"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 20
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 60
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 245
                .Coord_Y = 26
                .Description = "Clave Cliente"
                .FieldName = "ClaveCliente"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 65
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' NombreComercial, RazonSocial and Calle each take a whole row at Coord_X 45 with
                ' Width 700, on rows 45, 64 and 83. The shorter address fields after them share
                ' rows three at a time.
                .Coord_X = 45
                .Coord_Y = 45
                .Description = "Nombre Comercial"
                .FieldName = "NombreComercial"
                .FieldType = "TEXTO"
                .Hide = False
                ' Length 200 on both NombreComercial and RazonSocial. Among the shown header text
                ' fields, only Email and Observaciones allow more (500).
                .Length = 200
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 70
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 45
                .Coord_Y = 64
                .Description = "Razón Social"
                .FieldName = "RazonSocial"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 200
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 75
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 45
                .Coord_Y = 83
                .Description = "Calle"
                .FieldName = "Calle"
                .FieldType = "TEXTO"
                .Hide = False
                ' Calle allows 100 characters, more than the 80 of the hidden ExpCalle.
                .Length = 100
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 80
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Row 102 holds three fields: NoExterior at X 45, NoInterior at 336 and Referencia
                ' at 633, with TabIndex 85, 90 and 95, so the tab order follows the row from left
                ' to right.
                .Coord_X = 45
                .Coord_Y = 102
                .Description = "No. Exterior"
                .FieldName = "NoExterior"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 30
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 85
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 336
                .Coord_Y = 102
                .Description = "No. Interior"
                .FieldName = "NoInterior"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 30
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 90
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 102
                .Description = "Referencia"
                .FieldName = "Referencia"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 60
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 95
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Row 121 repeats the pattern with Colonia, Localidad and Municipio at X 45, 336
                ' and 633, TabIndex 100, 105 and 110.
                .Coord_X = 45
                .Coord_Y = 121
                .Description = "Colonia"
                .FieldName = "Colonia"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 80
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 100
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 336
                .Coord_Y = 121
                .Description = "Localidad"
                .FieldName = "Localidad"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 60
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 105
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 121
                .Description = "Municipio"
                .FieldName = "Municipio"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 60
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 110
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Row 140 holds Estado, Pais and CodigoPostal at X 45, 336 and 633, TabIndex 115,
                ' 120 and 125.
                .Coord_X = 45
                .Coord_Y = 140
                .Description = "Estado"
                .FieldName = "Estado"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 60
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 115
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 336
                .Coord_Y = 140
                .Description = "País"
                .FieldName = "Pais"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 60
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 120
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 140
                .Description = "Código Postal"
                .FieldName = "CodigoPostal"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 10
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 125
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Email starts row 159 at X 45, with CondicionesPago at 337 and MetodoDePago at
                ' 633 on the same row. Its Length of 500 lets it hold far more text than the 50 of
                ' its two row neighbours.
                .Coord_X = 45
                .Coord_Y = 159
                .Description = "Email"
                .FieldName = "Email"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 130
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' FormaDePago, CondicionesPago and MetodoDePago all have Length 50. FormaDePago
                ' and MetodoDePago come with a text DefaultValue; CondicionesPago sets none.
                .Coord_X = 45
                .Coord_Y = 178
                .Description = "Forma de Pago"
                .FieldName = "FormaDePago"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 50
                .Letter = ""
                ' The default text is shown ready for the user, who can still change it because
                ' the field is not read-only.
                .DefaultValue = "PAGO EN UNA SOLA EXHIBICIÓN"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 135
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 337
                .Coord_Y = 159
                .Description = "Condiciones de Pago"
                .FieldName = "CondicionesPago"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 140
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 159
                .Description = "Método de Pago"
                .FieldName = "MetodoDePago"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 145
                .Width = 112
                ' The default payment method. The field stays editable.
                .DefaultValue = "EFECTIVO"
            End With
            TemplateFields.Add(TemplateField)


            ' Invisibles al usuario
            ' ---------------------
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 295
                ' FolioSerie and FolioNumber stack at X 295 (Y 4 and 23), hidden, with TabIndex
                ' 150 and 155. Their Letter is empty, so no formula here reads them.
                .Coord_Y = 4
                .Description = "FolioSerie"
                .FieldName = "FolioSerie"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 150
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 295
                .Coord_Y = 23
                .Description = "FolioNumber"
                .FieldName = "FolioNumber"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 155
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' InvoiceDate is a FECHA field. convertirALista reads a detail column of the same
                ' name through CDate.
                .Coord_X = 495
                .Coord_Y = 23
                .Description = "InvoiceDate"
                .FieldName = "InvoiceDate"
                .FieldType = "FECHA"
                .Hide = True
                ' A date field with Length 0. Text length does not apply to it.
                .Length = 0
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 160
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Moneda is shown (Hide False) at (45, 197), on the same row as the hidden Paridad
                ' at 337.
                .Coord_X = 45
                .Coord_Y = 197
                .Description = "Moneda"
                .FieldName = "Moneda"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 30
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 165
                .Width = 112
                ' The default currency text. The field stays editable.
                .DefaultValue = "PESOS"
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 337
                .Coord_Y = 197
                .Description = "Tipo de Cambio"
                .FieldName = "Paridad"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 30
                ' Letter X is not read by any formula in this template. The default of 1 set below
                ' therefore has no effect on Descuento, IvaCalculado or TotalAPagar.
                .Letter = "X"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 170
                .Width = 112
                ' A numeric default of 1 for the hidden Paridad field.
                .DefaultValue = 1
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' NoControl, NoDeOrden and NoRemision all sit at X 45, at Y 233, 223 and 243. Of
                ' the three, only NoDeOrden is shown.
                .Coord_X = 45
                .Coord_Y = 233
                .Description = "No. de Control"
                .FieldName = "NoControl"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 175
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 45
                .Coord_Y = 223
                .Description = "No. de Orden"
                .FieldName = "NoDeOrden"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 180
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 45
                .Coord_Y = 243
                .Description = "No. de Remision"
                .FieldName = "NoRemision"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 185
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' MotivoDescuento is a shown text field at (335, 223), on the row of NoDeOrden.
                ' The discount percentage itself is deDescuento at (633, 225). With an empty
                ' Letter, no formula reads this field.
                .Coord_X = 335
                .Coord_Y = 223
                .Description = "Motivo de Descuento"
                .FieldName = "MotivoDescuento"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 190
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Of the ten Observaciones header fields, only this first one is shown. It shares
                ' the position (46, 291) with four of the hidden Entregar fields added later.
                .Coord_X = 46
                .Coord_Y = 291
                .Description = "Observaciones [1]:"
                .FieldName = "Observaciones"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 195
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                ' Observaciones2 sits at Y 312 and Observaciones3 to 5 at Y 322. All four are
                ' hidden, with Width 700 and Length 500.
                .Coord_Y = 312
                .Description = "Observaciones [2]:"
                .FieldName = "Observaciones2"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 200
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                .Coord_Y = 322
                .Description = "Observaciones [3]:"
                .FieldName = "Observaciones3"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 205
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                .Coord_Y = 322
                .Description = "Observaciones [4]:"
                .FieldName = "Observaciones4"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 210
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                .Coord_Y = 322
                .Description = "Observaciones [5]:"
                .FieldName = "Observaciones5"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 215
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)


            ' deDescuento (E) is the editable input of the discount chain: a change here moves
            ' Descuento, then IvaCalculado, then TotalAPagar. At the top of its range, E = 100 on
            ' I = 1000 gives F = 1000, J = (1000 - 1000) * 16 / 100 = 0 and G = 1000 + 0 - 1000 -
            ' V - W, which leaves only minus the retentions.
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 225
                .Description = "[%] de Descuento"
                .FieldName = "deDescuento"
                .FieldType = "NUMERO"
                .Hide = False
                .Length = 200
                ' Letter E is the name the Descuento formula uses for this percentage.
                .Letter = "E"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 220
                .Width = 112
                ' This is the same range string numIVA uses. Both fields are percentages that a
                ' formula divides by 100.
                .Validation = "0-100^"
                ' With the default of 0, F is 0 and IVA falls on the full TOT_Importe.
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 244
                .Description = "Descuento"
                .FieldName = "Descuento"
                .FieldType = "NUMERO"
                .Hide = False
                .Length = 200
                ' F is read by both IvaCalculado and TotalAPagar, so a discount lowers the total
                ' twice: directly, and again through the smaller IVA. With I = 1000 and E = 10, G
                ' drops from 1160 to 1044, a difference of 116 = 100 + 16.
                .Letter = "F"
                ' Read-only because the value is the result of the formula, not user input.
                .Read_Only = True
                .SectionType = "E"c
                .TabIndex = 225
                .Width = 112
                .DefaultValue = 0
                ' Descuento (letter F) is TOT_Importe (I) times the percentage in deDescuento (E),
                ' divided by 100. With I = 1000 and E = 10, F = 1000 * 10 / 100 = 100. If the
                ' Letter of either input field changes, this formula reads a different field, so
                ' the formula string has to change with it.
                .Formula = "I*E/100"
                ' CalculationOrder 2 comes before IvaCalculado (3) and TotalAPagar (4). Both of
                ' those read F, so F has to be settled first.
                .CalculationOrder = 2
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 263
                .Description = "Total a Pagar"
                .FieldName = "TotalAPagar"
                .FieldType = "NUMERO"
                .Hide = False
                .Length = 200
                ' G is not read by any other formula in this template. It is the last result of
                ' the header chain.
                .Letter = "G"
                ' Read-only because the value is the result of the formula over I, J, F, V and W.
                .Read_Only = True
                .SectionType = "E"c
                .TabIndex = 230
                .Width = 112
                .DefaultValue = 0
                ' The total adds the computed IVA (J) and subtracts the discount (F) and both
                ' retentions, RetencionIVA (V) and RetencionISR (W). With I = 1000, J = 144 and F
                ' = 100, G = 1000 + 144 - 100 - 0 - 0 = 1044. With V = 10 and W = 100 it would be
                ' 934.
                .Formula = "I+J-F-V-W"
                ' Order 4 is the highest among the header formulas. It runs after F (2) and J (3),
                ' which it reads.
                .CalculationOrder = 4
            End With
            TemplateFields.Add(TemplateField)


            ' With numIVA at 0 and deDescuento at 10 on I = 1000: F = 100, J = (1000 - 100) * 0 /
            ' 100 = 0, and G = 1000 + 0 - 100 - V - W = 900 when both retentions are 0.
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 338
                .Coord_Y = 178
                .Description = "IVA Trasladado"
                .FieldName = "numIVA"
                .FieldType = "NUMERO"
                .Hide = False
                .Length = 200
                ' Letter H is the rate that the IvaCalculado formula divides by 100. Keep it in
                ' step with that formula.
                .Letter = "H"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 235
                .Width = 112
                ' The default of 16 is the rate IvaCalculado uses unless the user changes it. A 0
                ' here makes J zero, and TotalAPagar then becomes I - F - V - W.
                .DefaultValue = 16
                .Validation = "0-100^"
                ' CalculationOrder 0 and no formula mark this field as an input to J, not a
                ' computed value.
                .CalculationOrder = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' No formula in this template assigns I. With CalculationOrder 0 and no Formula,
                ' the header chain only reads it. Left at its default 0, F and J are 0 and G
                ' reduces to -V - W.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "TOTAL Importe"
                .FieldName = "TOT_Importe"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                .Letter = "I"
                ' The field is read-only and hidden, so the user neither sees nor types the base
                ' that the three header formulas start from.
                .Read_Only = True
                .SectionType = "E"c
                .TabIndex = 240
                .Width = 112
                .DefaultValue = 0
                .CalculationOrder = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 206
                .Description = "IVA Calculado"
                .FieldName = "IvaCalculado"
                .FieldType = "NUMERO"
                ' Column 633 stacks the computed block: IvaCalculado at Y 206, deDescuento at 225,
                ' Descuento at 244 and TotalAPagar at 263, with the total at the bottom.
                .Hide = False
                .Length = 200
                .Letter = "J"
                ' Read-only because the value is the result of the formula over I, F and H.
                .Read_Only = True
                .SectionType = "E"c
                .TabIndex = 245
                .Width = 112
                .DefaultValue = 0
                ' IVA is taken on the discounted base: (I - F) times the rate in numIVA (H),
                ' divided by 100. With I = 1000, F = 100 and the default H = 16, J = 900 * 16 /
                ' 100 = 144. Without the discount it would be 1000 * 16 / 100 = 160, so the
                ' discount lowers the taxed base, not only the total.
                .Formula = "(I-F)*H/100"
                ' Order 3 falls between Descuento (2), whose F this formula reads, and TotalAPagar
                ' (4), which reads J. Moving it outside that range breaks the dependency order.
                .CalculationOrder = 3
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Gravable0, Gravable10, Gravable15, Iva10 and Iva15 form a hidden, read-only
                ' column at X 881 (Y 225 to 309, 21 apart) with letters K to O. None of the five
                ' has a Formula and none of those letters appears in a formula here, so nothing in
                ' this template computes them.
                .Coord_X = 881
                .Coord_Y = 225
                .Description = "Gravable [0]:"
                .FieldName = "Gravable0"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                .Letter = "K"
                .Read_Only = True
                .SectionType = "E"c
                .TabIndex = 250
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 881
                .Coord_Y = 246
                .Description = "Gravable [11%]:"
                .FieldName = "Gravable10"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                .Letter = "L"
                .Read_Only = True
                .SectionType = "E"c
                .TabIndex = 255
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 881
                .Coord_Y = 267
                .Description = "Gravable [16%]:"
                .FieldName = "Gravable15"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                .Letter = "M"
                .Read_Only = True
                .SectionType = "E"c
                .TabIndex = 260
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 881
                .Coord_Y = 288
                .Description = "IVA [11%]:"
                .FieldName = "Iva10"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                .Letter = "N"
                .Read_Only = True
                .SectionType = "E"c
                .TabIndex = 265
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 881
                .Coord_Y = 309
                .Description = "IVA [16%]:"
                .FieldName = "Iva15"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                .Letter = "O"
                .Read_Only = True
                .SectionType = "E"c
                .TabIndex = 270
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' IepsPorcentaje and IepsImporte are hidden but editable, unlike the read-only K
                ' to O fields above them. No formula in this template reads either of them.
                .Coord_X = 881
                .Coord_Y = 330
                .Description = "Porcentaje IEPS:"
                .FieldName = "IepsPorcentaje"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                .Letter = "AF"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 275
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 881
                .Coord_Y = 351
                .Description = "Importe IEPS:"
                .FieldName = "IepsImporte"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                .Letter = "AG"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 280
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 881
                .Coord_Y = 330
                .Description = "IVA Retenido:"
                .FieldName = "RetencionIVA"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                ' Letter V is subtracted in the TotalAPagar formula. A new letter here needs the
                ' same change in that formula.
                .Letter = "V"
                ' This retention is editable, and any amount entered lowers TotalAPagar one for
                ' one.
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 285
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 881
                .Coord_Y = 351
                .Description = "ISR Retenido:"
                .FieldName = "RetencionISR"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                ' Letter W is also subtracted in the TotalAPagar formula. Keep the two in step.
                .Letter = "W"
                ' This retention is editable, and any amount entered lowers TotalAPagar one for
                ' one.
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 290
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' ISHPorciento (Y) and ISHImporte (Z) are hidden, editable and default to 0. No
                ' formula here reads them, so unlike V and W they do not change TotalAPagar.
                .Coord_X = 881
                .Coord_Y = 351
                .Description = "Porcentaje ISH:"
                .FieldName = "ISHPorciento"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                .Letter = "Y"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 295
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 881
                .Coord_Y = 351
                .Description = "Importe ISH:"
                .FieldName = "ISHImporte"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 200
                .Letter = "Z"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 300
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' The five Entregar fields are hidden text fields at X 46. EntregarAClave is at Y
                ' 271 and the other four at Y 291. Their Length grows from 100 for the key, to 250
                ' for the name, to 500 for the last three.
                .Coord_X = 46
                .Coord_Y = 271
                .Description = "Entregar [Clave]:"
                .FieldName = "EntregarAClave"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 100
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 305
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                .Coord_Y = 291
                .Description = "Entregar [Nombre]:"
                .FieldName = "EntregarANombre"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 250
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 310
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                .Coord_Y = 291
                .Description = "Entregar [R.Social]:"
                .FieldName = "EntregarARazonSocial"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 315
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                .Coord_Y = 291
                .Description = "Entregar [Dir]:"
                .FieldName = "EntregarAColonia"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 320
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                .Coord_Y = 291
                .Description = "Entregar [Estado]:"
                .FieldName = "EntregarAEstado"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 325
                .Width = 700
            End With
            TemplateFields.Add(TemplateField)


            ' Valores Calculados: Factura
            ' ---------------------------

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 881
                ' TOT_CantIVADet (T) and TOT_CantDstoDet (U) have no Formula in this template, and
                ' no formula here reads T or U.
                .Coord_Y = 329
                .Description = "Total IVA Detalle"
                .FieldName = "TOT_CantIVADet"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 250
                .Letter = "T"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 330
                .Width = 112
                .DefaultValue = 0
                ' CalculationOrder 4 with no formula set on this field.
                .CalculationOrder = 4
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 881
                .Coord_Y = 349
                .Description = "Total Desto Detalle"
                .FieldName = "TOT_CantDstoDet"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 250
                .Letter = "U"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 335
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            ' Campos Extra
            ' -----------------------

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                ' ExtraNumerico1 to 5 share (633, 225), are hidden and editable, default to 0 and
                ' take letters BA to BE. No formula here reads any of them.
                .Coord_Y = 225
                .Description = "Extra Numerico [1]:"
                .FieldName = "ExtraNumerico1"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 250
                .Letter = "BA"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 340
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 225
                .Description = "Extra Numerico [2]:"
                .FieldName = "ExtraNumerico2"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 250
                .Letter = "BB"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 345
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 225
                .Description = "Extra Numerico [3]:"
                .FieldName = "ExtraNumerico3"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 250
                .Letter = "BC"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 350
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 225
                .Description = "Extra Numerico [4]:"
                .FieldName = "ExtraNumerico4"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 250
                .Letter = "BD"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 355
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 225
                .Description = "Extra Numerico [5]:"
                .FieldName = "ExtraNumerico5"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 250
                .Letter = "BE"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 360
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' ComprobanteBookId and ComprobanteId are hidden numeric fields at (495, 4) with
                ' default 0. UUID and FechaTimbrado follow as a hidden text field and a hidden
                ' date field at X 295.
                .Coord_X = 495
                .Coord_Y = 4
                .Description = "CFD [BookId]:"
                .FieldName = "ComprobanteBookId"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 250
                .Letter = "AD"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 365
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 495
                .Coord_Y = 4
                .Description = "CFD [Id]"
                .FieldName = "ComprobanteId"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 250
                .Letter = "AE"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 370
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' UUID is a hidden 50-character text field with no Letter, placed at (295, 4), the
                ' same position as FolioSerie.
                .Coord_X = 295
                .Coord_Y = 4
                .Description = "UUID"
                .FieldName = "UUID"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 375
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 295
                .Coord_Y = 23
                .Description = "Fecha Timbrado"
                .FieldName = "FechaTimbrado"
                .FieldType = "FECHA"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 380
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' IsPaid, IsCancelled and the later IsCancelledonSAT are hidden NUMERO fields with
                ' default 0 and no Formula, so nothing in this template computes them.
                .Coord_X = 295
                .Coord_Y = 23
                .Description = "IsPaid"
                .FieldName = "IsPaid"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 50
                .Letter = "AC"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 385
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 495
                .Coord_Y = 23
                .Description = "IsCancelled"
                .FieldName = "IsCancelled"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 50
                .Letter = "AP"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 390
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 495
                .Coord_Y = 23
                .Description = "CancelledOn"
                .FieldName = "CancelledOn"
                .FieldType = "FECHA"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 395
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' FolioFiscalOrig, SerieFolioFiscalOrig, FechaFolioFiscalOrig and
                ' MontoFolioFiscalOrig form a hidden group at (0, 0): text, text, date and number.
                ' Of the four, only the amount has a Letter (AO).
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Folio Fiscal Original"
                .FieldName = "FolioFiscalOrig"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 400
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Serie Fiscal Original"
                .FieldName = "SerieFolioFiscalOrig"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 405
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Fecha Fiscal Original"
                .FieldName = "FechaFolioFiscalOrig"
                .FieldType = "FECHA"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 410
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Monto Fiscal Original"
                .FieldName = "MontoFolioFiscalOrig"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 50
                .Letter = "AO"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 415
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Numero Cuenta de Pago"
                .FieldName = "NumCtaPago"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 420
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Observaciones6 to 10 continue the Observaciones series, hidden at (46, 322) with
                ' Length 500 and Width 112.
                .Coord_X = 46
                .Coord_Y = 322
                .Description = "Observaciones [6]:"
                .FieldName = "Observaciones6"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 425
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                .Coord_Y = 322
                .Description = "Observaciones [7]:"
                .FieldName = "Observaciones7"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 430
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                .Coord_Y = 322
                .Description = "Observaciones [8]:"
                .FieldName = "Observaciones8"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 435
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                .Coord_Y = 322
                .Description = "Observaciones [9]:"
                .FieldName = "Observaciones9"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 440
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 46
                .Coord_Y = 322
                .Description = "Observaciones [10]:"
                .FieldName = "Observaciones10"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 445
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' ExtraNumerico6 to 10 carry letters BF to BJ, continuing BA to BE from
                ' ExtraNumerico1 to 5, with Length 500 instead of 250.
                .Coord_X = 633
                .Coord_Y = 225
                .Description = "Extra Numerico [6]:"
                .FieldName = "ExtraNumerico6"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "BF"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 450
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 225
                .Description = "Extra Numerico [7]:"
                .FieldName = "ExtraNumerico7"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "BG"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 455
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 225
                .Description = "Extra Numerico [8]:"
                .FieldName = "ExtraNumerico8"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "BH"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 460
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 225
                .Description = "Extra Numerico [9]:"
                .FieldName = "ExtraNumerico9"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "BI"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 465
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 633
                .Coord_Y = 225
                .Description = "Extra Numerico [10]:"
                .FieldName = "ExtraNumerico10"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "BJ"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 470
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' A hidden numeric field with default 0 at (495, 23), the same position as
                ' IsCancelled and CancelledOn.
                .Coord_X = 495
                .Coord_Y = 23
                .Description = "IsCancelledOnSAT"
                .FieldName = "IsCancelledonSAT"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AD"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 475
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' cxcFolioPoliza and cxcFolioPolizaCanc are hidden numbers with default 0 at (0,
                ' 0). No formula in this template reads them.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "cxcFolioPoliza"
                .FieldName = "cxcFolioPoliza"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AF"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 480
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "cxcFolioPolizaCanc"
                .FieldName = "cxcFolioPolizaCanc"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AG"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 485
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' StatusSemaforo is a hidden text field at (46, 322), the position shared by
                ' Observaciones3 to 10.
                .Coord_X = 46
                .Coord_Y = 322
                .Description = "StatusSemaforo:"
                .FieldName = "StatusSemaforo"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 490
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' The K_ fields and Tipo_IVA take letters CA to CF in a row and sit hidden at (0,
                ' 0) without a DefaultValue. K_Inmueble and K_SubInmueble share their names with
                ' CLS_RecibosInfo properties that convertirALista fills from detail rows.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Clave inmobiliaria:"
                .FieldName = "K_Inmobiliaria"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "CA"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 495
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Clave subinmueble:"
                .FieldName = "K_SubInmueble"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "CB"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 500
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Clave tipo contrato:"
                .FieldName = "K_Tipo_Contrato"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "CC"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 505
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Tipo IVA:"
                .FieldName = "Tipo_IVA"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "CD"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 510
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Clave inmueble:"
                .FieldName = "K_Inmueble"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "CE"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 515
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Clavepago:"
                .FieldName = "K_Pago"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "CF"
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 516
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' A hidden FECHA field with Length 50 and no Letter, so no formula can read it.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Fecha Cancelacion:"
                .FieldName = "FechaCancelacio"
                .FieldType = "FECHA"
                .Hide = True
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "E"c
                .TabIndex = 520
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

#Region "De Parábola"

            ' This is where the detail fields start. SectionType "D" and TabIndex values from 1000
            ' upward keep them apart from the header fields, which use "E" and TabIndex 5 to 520.
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Clave de Producto"
                .FieldName = "ClaveProducto"
                ' ClaveProducto is the only field in this template with type "CLAVE".
                ' convertirALista rejects any detail row where it is blank.
                .FieldType = "CLAVE"
                .Hide = False
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                ' Detail TabIndex starts at 1000, above the largest header value (520), so the two
                ' ranges do not overlap.
                .TabIndex = 1000
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Medida and Codigo are shown detail text fields of Length 50, added right after
                ' ClaveProducto with TabIndex 1005 and 1010.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Medida"
                .FieldName = "Medida"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1005
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Codigo"
                .FieldName = "Codigo"
                .FieldType = "TEXTO"
                .Hide = False
                .Length = 50
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1010
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Hidden in the detail rows, with Length 1000. convertirALista reads a column of
                ' this name and trims it.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Descripción"
                .FieldName = "Descripcion"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 1000
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1020
                .Width = 400
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Cantidad"
                .FieldName = "Cantidad"
                ' Cantidad and ValorUnitario are shown and editable. Every detail formula in this
                ' template multiplies B by C, so both feed the row amount, the row discount and
                ' the row IVA.
                .FieldType = "NUMERO"
                .Hide = False
                .Length = 1000
                ' Letter B is the quantity read by the CantDstoDet, CantidadIVACalculado and
                ' Importe formulas. Renaming it breaks all three.
                .Letter = "B"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1025
                .Width = 400
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Valor Unitario"
                .FieldName = "ValorUnitario"
                .FieldType = "NUMERO"
                .Hide = False
                .Length = 1000
                ' Letter C is the unit value multiplied by B in the same detail formulas.
                .Letter = "C"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1030
                .Width = 400
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Q is the row discount percentage read by CantDstoDet. With its default 0, R = B
                ' * C * 0 / 100 = 0, and the IVA base is the full B * C.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Porc. Desto"
                .FieldName = "PorcentajeDescuento"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 1000
                .Letter = "Q"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1035
                .Width = 400
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' R is the discount amount for one row. With B = 2, C = 500 and Q = 10, R = 2 *
                ' 500 * 10 / 100 = 100. CantidadIVACalculado subtracts R from B * C before
                ' applying the rate.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Cant. Desto."
                .FieldName = "CantDstoDet"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 1000
                .Letter = "R"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1040
                .Width = 400
                .DefaultValue = 0
                .Formula = "B*C*Q/100"
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' P is the row tax rate, hidden and defaulting to 0. With P = 0 the row's S is 0
                ' whatever B, C and R are.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "IVA"
                .FieldName = "IVA"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 1000
                .Letter = "P"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1045
                .Width = 400
                .DefaultValue = 0
                .CalculationOrder = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Continuing the CantDstoDet example with P = 16: S = ((2 * 500) - 100) * 16 / 100
                ' = 144. Order 2 places it after Importe (1). Its formula computes B * C itself
                ' instead of reading D.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Cant. IVA."
                .FieldName = "CantidadIVACalculado"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 1000
                .Letter = "S"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1050
                .Width = 400
                .DefaultValue = 0
                .Formula = "((B*C)-(R))*P/100"
                .CalculationOrder = 2
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Hidden detail fields with default 0 and no Formula. No formula in this template
                ' reads them.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Ieps Porcentaje"
                .FieldName = "IepsPorcentaje"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 1000
                .Letter = "AM"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1055
                .Width = 400
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Ieps Importe"
                .FieldName = "IepsImporte"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 1000
                .Letter = "AN"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1060
                .Width = 400
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' D is the row amount B * C: with B = 3 and C = 250.5, D = 751.5. Order 1 is the
                ' lowest among the detail formulas. Unlike the discount and IVA fields around it,
                ' this field is shown.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Importe"
                .FieldName = "Importe"
                .FieldType = "NUMERO"
                .Hide = False
                .Length = 1000
                .Letter = "D"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1065
                .Width = 400
                .Formula = "B*C"
                .CalculationOrder = 1
                ' Marked as totalizable, with a formula over B and C.
                .isTotalizable = True
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Cant. IVA."
                .FieldName = "CantidadIVACalculado"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 1000
                .Letter = "P"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1070
                .Width = 400
                .isTotalizable = False
            End With
            TemplateFields.Add(TemplateField)


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Cant. IVA."
                .FieldName = "IVA"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 1000
                .Letter = "S"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1075
                .Width = 400
                .Formula = "((B*C)-(R))*P/100"
                .CalculationOrder = 2
                .isTotalizable = True
            End With
            TemplateFields.Add(TemplateField)

#End Region

#Region "279"


            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Observaciones"
                .FieldName = "ObservacionesDET"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 1000
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1070
                .Width = 400
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' ExcluirDelCFD (AA) and ImprimirEnFactura (AB) are hidden numeric row fields with
                ' default 0. No formula here reads them.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Excluir del CFD"
                .FieldName = "ExcluirDelCFD"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 1000
                .Letter = "AA"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1075
                .Width = 400
                .DefaultValue = 0
                .CalculationOrder = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Imprimir en factura"
                .FieldName = "ImprimirEnFactura"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 1000
                .Letter = "AB"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1080
                .Width = 400
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' Pedimento, FhaPedimento, Aduana and DescripcionLarga are hidden text fields of
                ' Length 1000, with TabIndex 1085 to 1100 in steps of 5.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Pedimento"
                .FieldName = "Pedimento"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 1000
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1085
                .Width = 400
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "FhaPedimento"
                .FieldName = "FhaPedimento"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 1000
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1090
                .Width = 400
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Aduana"
                .FieldName = "Aduana"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 1000
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1095
                .Width = 400
            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "DescripcionLarga"
                .FieldName = "DescripcionLarga"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 1000
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1100
                .Width = 400
            End With
#End Region

            ' This Add still belongs to the DescripcionLarga block above. The region marker
            ' between them has no effect on the code, so deleting this line drops that field from
            ' the collection.
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' ObservacionesDET2 to 10 are hidden row text fields of Length 500 and Width 112,
                ' with TabIndex 1105 to 1145 in steps of 5.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Observaciones 2"
                .FieldName = "ObservacionesDET2"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1105
                .Width = 112

            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Observaciones 3"
                .FieldName = "ObservacionesDET3"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1110
                .Width = 112

            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Observaciones 4"
                .FieldName = "ObservacionesDET4"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1115
                .Width = 112

            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Observaciones 5"
                .FieldName = "ObservacionesDET5"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1120
                .Width = 112

            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Observaciones 6"
                .FieldName = "ObservacionesDET6"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1125
                .Width = 112

            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Observaciones 7"
                .FieldName = "ObservacionesDET7"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1130
                .Width = 112

            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Observaciones 8"
                .FieldName = "ObservacionesDET8"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1135
                .Width = 112

            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Observaciones 9"
                .FieldName = "ObservacionesDET9"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1140
                .Width = 112

            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Observaciones 10"
                .FieldName = "ObservacionesDET10"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1145
                .Width = 112

            End With
            TemplateFields.Add(TemplateField)

            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' ExtraNumericoDET1 to 10 are hidden numeric row fields with default 0 and
                ' TabIndex 1150 to 1195. No formula in this template reads them.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "ExtraNumerico1"
                .FieldName = "ExtraNumericoDET1"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AH"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1150
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "ExtraNumerico2"
                .FieldName = "ExtraNumericoDET2"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AI"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1155
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "ExtraNumerico3"
                .FieldName = "ExtraNumericoDET3"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AJ"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1160
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "ExtraNumerico4"
                .FieldName = "ExtraNumericoDET4"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AK"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1165
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "ExtraNumerico5"
                .FieldName = "ExtraNumericoDET5"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AL"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1170
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "ExtraNumerico6"
                .FieldName = "ExtraNumericoDET6"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AM"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1175
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "ExtraNumerico7"
                .FieldName = "ExtraNumericoDET7"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AN"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1180
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "ExtraNumerico8"
                .FieldName = "ExtraNumericoDET8"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AO"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1185
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "ExtraNumerico9"
                .FieldName = "ExtraNumericoDET9"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AP"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1190
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "ExtraNumerico10"
                .FieldName = "ExtraNumericoDET10"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "AQ"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1195
                .Width = 112
                .DefaultValue = 0
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' A hidden text field on each row, Length 500, with no Letter.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Cuenta Predial"
                .FieldName = "CuentaPredial"
                .FieldType = "TEXTO"
                .Hide = True
                .Length = 500
                .Letter = ""
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1200
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)
            TemplateField = New CLS_Template_Fields
            With TemplateField
                ' The last field added: hidden, numeric, TabIndex 1205 and no DefaultValue.
                .Coord_X = 0
                .Coord_Y = 0
                .Description = "Renta"
                .FieldName = "Renta"
                .FieldType = "NUMERO"
                .Hide = True
                .Length = 500
                .Letter = "CA"
                .Read_Only = False
                .SectionType = "D"c
                .TabIndex = 1205
                .Width = 112
            End With
            TemplateFields.Add(TemplateField)

            ' Each call builds and returns a new collection, so changes a caller makes to it do
            ' not reach other callers.
            Return TemplateFields

        End Function


#End Region

#End Region

        ''' <summary>
        ''' Passes the search criteria straight to the data layer and returns its DataTable as is.
        ''' No Try wraps the call, so data-layer exceptions reach the caller unchanged.
        ''' convertirALista can turn such a table into objects if the table has the columns that
        ''' method reads.
        ''' </summary>
        Public Function BuscarDetallesRecibos(ByVal recibosInfo As CLS_RecibosInfo) As DataTable
            ' This local has the same name as the field and hides it. The call goes to a new
            ' CLS_RecibosDAL, not to the one built in New.
            Dim ReciboDAL As New CLS_RecibosDAL
            ' Nothing here checks recibosInfo for Nothing. What the data layer does with it
            ' decides the outcome.
            Return ReciboDAL.BuscarDetallesRecibos(recibosInfo)
        End Function

        ''' <summary>
        ''' Turns detail rows into one CLS_RecibosInfo per row, keeping row order. An empty table
        ''' gives an empty list. A Nothing table raises an exception at the loop.
        ''' </summary>
        Public Function convertirALista(ByVal dtRecibos As DataTable) As List(Of CLS_RecibosInfo)
            Dim recibosList As New List(Of CLS_RecibosInfo)
            ' Each row gets its own object, so list entries never share state.
            Dim reciboInfo As CLS_RecibosInfo

            ' The loop only reads the rows and never changes them, so the caller's table is the
            ' same after the conversion, whether it succeeds or throws.
            For Each dRow As DataRow In dtRecibos.Rows()
                ' Trim makes a value of only spaces count as missing. A DBNull turns into an empty
                ' string through ToString, so it fails the check as well.
                If dRow("ClaveProducto").ToString.Trim <> String.Empty Then
                    ' A new CLS_RecibosInfo is made only for a row that passed the product-key
                    ' check.
                    reciboInfo = New CLS_RecibosInfo()
                    ' CInt, CLng, CStr, CDate and CDbl raise InvalidCastException on DBNull. Only
                    ' D_SubInmueble and Descripcion go through ToString, so they are the only
                    ' columns here that accept null.
                    reciboInfo.Id = CInt(dRow("num_doc"))
                    ' CLng gives IdDetalle a 64-bit range. Id, K_Inmueble, K_SubInmueble,
                    ' FacturarEn and numIVA go through CInt, which raises an OverflowException for
                    ' a value above 2,147,483,647.
                    reciboInfo.IdDetalle = CLng(dRow("IdDet"))
                    reciboInfo.K_Inmueble = CInt(dRow("K_Inmueble"))
                    ' CStr keeps D_Inmueble's surrounding spaces, unlike D_SubInmueble just after,
                    ' which is trimmed.
                    reciboInfo.D_Inmueble = CStr(dRow("D_Inmueble"))
                    reciboInfo.K_SubInmueble = CInt(dRow("K_SubInmueble"))
                    ' ToString.Trim turns a DBNull into an empty string and strips spaces at both
                    ' ends.
                    reciboInfo.D_SubInmueble = dRow("D_SubInmueble").ToString.Trim
                    ' CDate on a value that cannot be read as a date raises an exception, and that
                    ' exception aborts the whole conversion.
                    reciboInfo.InvoiceDate = CDate(dRow("InvoiceDate"))
                    ' ClaveProducto is stored as read, without the Trim used in the check. A key
                    ' of "  A1 " passes the check as "A1" but is stored as "  A1 ".
                    reciboInfo.ClaveProducto = CStr(dRow("ClaveProducto"))
                    reciboInfo.Descripcion = dRow("Descripcion").ToString.Trim
                    ' CDbl keeps the fractional part of the amount.
                    reciboInfo.Importe = CDbl(dRow("Importe"))
                    ' CInt rounds to the nearest even number when the value is fractional: 2.5
                    ' becomes 2 and 3.5 becomes 4.
                    reciboInfo.FacturarEn = CInt(dRow("FacturarEn"))
                    ' The rate is stored as a whole number, so 16.0 becomes 16. A fractional rate
                    ' is rounded the same way as in FacturarEn.
                    reciboInfo.numIVA = CInt(dRow("numIVA"))

                    recibosList.Add(reciboInfo)
                Else
                    ' The first row without a product key ends the whole call. Rows converted
                    ' before it are thrown away with the list, and the message gives that row's
                    ' num_doc.
                    Throw New Exception(String.Format("El recibo {0} tiene un registro de detalle sin clave de producto.", dRow("num_doc").ToString))
                End If
            Next dRow

            ' Only reached when every row had a product key.
            Return recibosList
        End Function

        ''' <summary>
        ''' Se actualiza el campo de Pago que marca el pago del recibo.
        ''' </summary>
        Public Function actualizarPagoDeRecibo(ByVal RecibosInfo As CLS_RecibosInfo) As Integer
            ' A local with the field's name: the update goes through a new CLS_RecibosDAL
            ' instance. The returned Integer is passed back unchanged.
            Dim ReciboDAL As New CLS_RecibosDAL
            ' No Try here, so an exception from the data layer comes through without a method-name
            ' prefix like the one GetBookStructure adds. The meaning of the Integer is set by
            ' CLS_RecibosDAL, not by this class.
            Return ReciboDAL.actualizarPagoDeRecibo(RecibosInfo)
        End Function

        ''' <summary>
        ''' Se obtiene el recibo generado a partir de los criterios de entrada.
        ''' </summary>
        ''' <param name="recibosInfo">Criterios de búsqueda.</param>
        ''' <returns>Recibos</returns>
        Public Function consultarRecibos(ByVal recibosInfo As CLS_RecibosInfo) As CLS_RecibosInfo
            ' A local with the field's name: the lookup goes through a new CLS_RecibosDAL
            ' instance, and its result is returned as is.
            Dim ReciboDAL As New CLS_RecibosDAL
            ' The object comes straight from the data layer. This method neither checks it for
            ' Nothing nor changes it before returning it.
            Return ReciboDAL.consultarRecibos(recibosInfo)
        End Function


        ''' <summary>
        ''' insertarFactura and InsertarPago share the one CLS_RecibosDAL created in New. ReciboDAL
        ''' is not reassigned anywhere in this class, so both run through the same data-layer object
        ''' for as long as this instance lives.
        ''' </summary>
        Public Function insertarFactura(ByVal recibosInfo As CLS_RecibosInfo, ByVal inmobiliariaInfo As CLS_InmobiliariaInfo) As Integer
            ' Uses the instance built in New. The Integer from the data layer is returned
            ' unchanged.
            Return Me.ReciboDAL.insertarFactura(recibosInfo, inmobiliariaInfo)
        End Function

        ''' <summary>
        ''' Passes the receipt, the payment and the inmobiliaria info through in that order. None of
        ''' the three is checked here.
        ''' </summary>
        Public Function InsertarPago(ByVal recibosInfo As CLS_RecibosInfo, ByVal PagoInfo As CLS_PagosInfo, ByVal InmobiliariaInfo As CLS_InmobiliariaInfo) As Integer
            ' Uses the instance built in New. The Integer from the data layer is returned
            ' unchanged.
            Return Me.ReciboDAL.InsertarPago(recibosInfo, PagoInfo, InmobiliariaInfo)
        End Function
        ''' <summary>
        ''' Like the other lookups, the call is not wrapped, so data-layer exceptions reach the
        ''' caller directly.
        ''' </summary>
        Public Function GetMetodoDePagoDelRecibo(ByVal recibosInfo As CLS_RecibosInfo) As Boolean
            ' A local with the field's name: the call goes through a new CLS_RecibosDAL instance,
            ' and its Boolean is returned as is.
            Dim ReciboDAL As New CLS_RecibosDAL
            Return ReciboDAL.GetMetodoDePagoDelRecibo(recibosInfo)

        End Function

    End Class
End Namespace
