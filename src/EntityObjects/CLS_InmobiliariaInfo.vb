' Holds one record with a numeric Id and fifteen string attributes, each stored in its own private
' field. Every field is exposed through a property whose getter and setter pass the value straight
' through. Each FieldNames constant's text equals its property name, except Id, which maps to
' NUM_DOC. Nothing is validated, trimmed or derived, so whatever text is loaded comes back
' unchanged.
Namespace EntityObjects

    Public Class CLS_InmobiliariaInfo

#Region "Constantes"
        Public Class FieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Nombre As String = "Nombre"
            Public Const Abreviacion As String = "Abreviacion"
            Public Const Calle As String = "Calle"
            Public Const Numero As String = "Numero"
            Public Const Colonia As String = "Colonia"
            Public Const RFC As String = "RFC"
            Public Const Telefono As String = "Telefono"
            Public Const Apoderado As String = "Apoderado"
            Public Const Web As String = "Web"
            Public Const eMinetra As String = "eMinetra"
            Public Const pMinetra As String = "pMinetra"
            Public Const sMinetra As String = "sMinetra"
            Public Const Proyecto As String = "Proyecto"
            Public Const Serie As String = "Serie"
        End Class
#End Region

#Region "Variables"
        ''' <summary>
        ''' Only m_id is numeric; the other fifteen fields are Strings and stay Nothing until
        ''' assigned, so readers should allow for Nothing as well as empty text.
        ''' </summary>
        Private m_id As Integer
        Private m_Clave As String
        Private m_Nombre As String
        Private m_Abreviacion As String
        Private m_Calle As String
        Private m_Numero As String
        Private m_Colonia As String
        Private m_RFC As String
        Private m_Telefono As String
        Private m_Apoderado As String
        Private m_Web As String
        Private m_eMinetra As String
        Private m_pMinetra As String
        Private m_sMinetra As String
        Private m_Proyecto As String
        Private m_Serie As String
#End Region

#Region "Propiedades"
        Public Property Id() As Integer
            Get
                Return Me.m_id
            End Get
            Set(ByVal value As Integer)
                Me.m_id = value
            End Set
        End Property


        ''' <summary>
        ''' Clave is text, so comparisons are textual: "10" precedes "9" in ordinal order, and "007"
        ''' does not equal "7".
        ''' </summary>
        Public Property Clave() As String
            Get
                Return Me.m_Clave
            End Get
            Set(ByVal value As String)
                Me.m_Clave = value
            End Set
        End Property

        Public Property Nombre() As String
            Get
                Return Me.m_Nombre
            End Get
            Set(ByVal value As String)
                Me.m_Nombre = value
            End Set
        End Property


        Public Property Abreviacion() As String
            Get
                Return Me.m_Abreviacion
            End Get
            Set(ByVal value As String)
                Me.m_Abreviacion = value
            End Set
        End Property

        Public Property Calle() As String
            Get
                Return Me.m_Calle
            End Get
            Set(ByVal value As String)
                Me.m_Calle = value
            End Set
        End Property

        ''' <summary>
        ''' Numero is a String, so values such as "12-B" or "007" are stored exactly, which an
        ''' Integer could not do.
        ''' </summary>
        Public Property Numero() As String
            Get
                Return Me.m_Numero
            End Get
            Set(ByVal value As String)
                Me.m_Numero = value
            End Set
        End Property

        Public Property Colonia() As String
            Get
                Return Me.m_Colonia
            End Get
            Set(ByVal value As String)
                Me.m_Colonia = value
            End Set
        End Property

        ''' <summary>
        ''' RFC is kept as given: no format, length or case check happens here, so any normalization
        ''' must be done before assignment.
        ''' </summary>
        Public Property RFC() As String
            Get
                Return Me.m_RFC
            End Get
            Set(ByVal value As String)
                Me.m_RFC = value
            End Set
        End Property

        ''' <summary>
        ''' Telefono is a String, so separators, a leading plus sign and leading zeros survive;
        ''' converting it to a number would drop them.
        ''' </summary>
        Public Property Telefono() As String
            Get
                Return Me.m_Telefono
            End Get
            Set(ByVal value As String)
                Me.m_Telefono = value
            End Set
        End Property

        Public Property Apoderado() As String
            Get
                Return Me.m_Apoderado
            End Get
            Set(ByVal value As String)
                Me.m_Apoderado = value
            End Set
        End Property

        Public Property Web() As String
            Get
                Return Me.m_Web
            End Get
            Set(ByVal value As String)
                Me.m_Web = value
            End Set
        End Property


        ''' <summary>
        ''' eMinetra, pMinetra and sMinetra are three independent strings with their own columns;
        ''' setting one does not affect the others.
        ''' </summary>
        Public Property eMinetra() As String
            Get
                Return Me.m_eMinetra
            End Get
            Set(ByVal value As String)
                Me.m_eMinetra = value
            End Set
        End Property

        Public Property pMinetra() As String
            Get
                Return Me.m_pMinetra
            End Get
            Set(ByVal value As String)
                Me.m_pMinetra = value
            End Set
        End Property

        Public Property sMinetra() As String
            Get
                Return Me.m_sMinetra
            End Get
            Set(ByVal value As String)
                Me.m_sMinetra = value
            End Set
        End Property

        Public Property Proyecto() As String
            Get
                Return Me.m_Proyecto
            End Get
            Set(ByVal value As String)
                Me.m_Proyecto = value
            End Set
        End Property

        ''' <summary>
        ''' Serie, like Proyecto, is stored verbatim; no length limit or format is applied by this
        ''' property.
        ''' </summary>
        Public Property Serie() As String
            Get
                Return Me.m_Serie
            End Get
            Set(ByVal value As String)
                Me.m_Serie = value
            End Set
        End Property

#End Region

    End Class

End Namespace
