' Carries one record with an integer Id and string Clave, Concepto, Tipo and PorcentajeIVA. The
' first four are stored in private fields behind properties that read and write them unchecked,
' and PorcentajeIVA is an auto-property. The nested FieldNames constants give the column each
' property pairs with.
Namespace EntityObjects
Public Class CLS_Conceptos_CobrosInfo

        Private m_id As Integer
        Public Property Id() As Integer
            Get
                Return m_id
            End Get
            Set(ByVal value As Integer)
                m_id = value
            End Set
        End Property

        Private m_Clave As String
        Public Property Clave() As String
            Get
                Return m_Clave
            End Get
            Set(ByVal value As String)
                m_Clave = value
            End Set
        End Property

        Private m_Concepto As String
        Public Property Concepto() As String
            Get
                Return m_Concepto
            End Get
            Set(ByVal value As String)
                m_Concepto = value
            End Set
        End Property

        Private m_Tipo As String
        Public Property Tipo() As String
            Get
                Return m_Tipo
            End Get
            Set(ByVal value As String)
                m_Tipo = value
            End Set
        End Property

        ''' <summary>
        ''' A String rather than a number, so callers must parse it before any arithmetic.
        ''' </summary>
        Public Property PorcentajeIVA As String

        Public Class FieldNames
            ''' <summary>
            ''' Id pairs with NUM_DOC, while every other constant matches its property's name.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Concepto As String = "Concepto"
            Public Const Tipo As String = "Tipo"
            Public Const PorcentajeIVA As String = "PorcentajeIVA"
        End Class
    End Class
End Namespace
