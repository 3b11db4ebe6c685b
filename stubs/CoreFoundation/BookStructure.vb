' Stand-in for the maker's framework (LORVAVEX.MINETRA.CoreFoundation): the plain holders in which a
' book describes itself to the eBook engine. The engine, which turns them into tables and evaluates
' their formulas, is a host program and is not rebuilt here.

Namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

    Public Class CLS_BookStructure

        Public Sub New(ByVal assemblyName As String, ByVal bookInfo As CLS_BookInfo, ByVal description As String, ByVal template As CLS_Template)
            Me.AssemblyName = assemblyName
            Me.BookInfo = bookInfo
            Me.Description = description
            Me.Template = template
        End Sub

        Public ReadOnly Property AssemblyName As String
        Public ReadOnly Property BookInfo As CLS_BookInfo
        Public ReadOnly Property Description As String
        Public ReadOnly Property Template As CLS_Template

    End Class

    Public Class CLS_Template
        Public Property Description As String
        Public Property Fields As CLS_Template_Field_Collection
    End Class

    Public Class CLS_Template_Field_Collection
        Inherits List(Of CLS_Template_Fields)
    End Class

    Public Class CLS_Template_Fields
        Public Property Coord_X As Integer
        Public Property Coord_Y As Integer
        Public Property Description As String
        Public Property FieldName As String
        Public Property FieldType As String
        Public Property Hide As Boolean
        Public Property Length As Integer
        Public Property Letter As String
        Public Property Read_Only As Boolean
        Public Property SectionType As Char
        Public Property TabIndex As Integer
        Public Property Width As Integer
        Public Property BaseField As Integer
        Public Property Formula As String
        Public Property CalculationOrder As Integer
        Public Property isTotalizable As Boolean
        ''' <summary>
        ''' Text or a number.
        ''' </summary>
        Public Property DefaultValue As Object
        Public Property Validation As String
    End Class

End Namespace
