' Holds one record made of three groups of values. It has a numeric Id and string Clave,
' Descripcion, Direccion and Numero_Predial. It has Integer Clave_Inmobiliaria, Clave_Colonia,
' Clave_Poblacion and Clave_Entidad_Federativa. It also has Double areas and prices. Each value
' sits in a private field behind a pass-through property, and FieldNames repeats each property
' name as its column name, except Id, which is NUM_DOC. Nothing is computed or checked here.
Namespace EntityObjects

    Public Class CLS_InmueblesInfo

        Public Class FieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Clave_Inmobiliaria As String = "Clave_Inmobiliaria"
            Public Const Descripcion As String = "Descripcion"
            Public Const Direccion As String = "Direccion"
            Public Const Clave_Colonia As String = "Clave_Colonia"
            Public Const Clave_Poblacion As String = "Clave_Poblacion"
            Public Const Clave_Entidad_Federativa As String = "Clave_Entidad_Federativa"
            Public Const Numero_Predial As String = "Numero_Predial"
            Public Const Area_Construccion As String = "Area_Construccion"
            Public Const Area_Terreno As String = "Area_Terreno"
            Public Const Precio As String = "Precio"
            Public Const Precio_Zona As String = "Precio_Zona"
        End Class

        Private m_id As Integer
        Private m_Clave As String
        ''' <summary>
        ''' Only Clave is a String; the four Clave_ fields are Integers, so they read 0 when unset
        ''' and cannot hold letters or leading zeros.
        ''' </summary>
        Private m_Clave_Inmobiliaria As Integer
        Private m_Descripcion As String
        Private m_Direccion As String
        Private m_Clave_Colonia As Integer
        Private m_Clave_Poblacion As Integer
        Private m_Clave_Entidad_Federativa As Integer
        ''' <summary>
        ''' Numero_Predial is a String, so separators and leading zeros are preserved as loaded.
        ''' </summary>
        Private m_Numero_Predial As String
        ''' <summary>
        ''' Areas and prices are Double, binary floating point: 0.1 + 0.2 gives 0.30000000000000004,
        ''' so exact equality tests on these values can fail, and any rounding is left to callers.
        ''' </summary>
        Private m_Area_Construccion As Double
        Private m_Area_Terreno As Double
        Private m_Precio As Double
        Private m_Precio_Zona As Double

        Public Property Id() As Integer
            Get
                Return Me.m_id
            End Get
            Set(ByVal value As Integer)
                Me.m_id = value
            End Set
        End Property

        Public Property Clave() As String
            Get
                Return Me.m_Clave
            End Get
            Set(ByVal value As String)
                Me.m_Clave = value
            End Set
        End Property

        Public Property Clave_Inmobiliaria() As Integer
            Get
                Return Me.m_Clave_Inmobiliaria
            End Get
            Set(ByVal value As Integer)
                Me.m_Clave_Inmobiliaria = value
            End Set
        End Property

        Public Property Descripcion() As String
            Get
                Return Me.m_Descripcion
            End Get
            Set(ByVal value As String)
                Me.m_Descripcion = value
            End Set
        End Property

        Public Property Direccion() As String
            Get
                Return Me.m_Direccion
            End Get
            Set(ByVal value As String)
                Me.m_Direccion = value
            End Set
        End Property

        Public Property Clave_Colonia() As Integer
            Get
                Return Me.m_Clave_Colonia
            End Get
            Set(ByVal value As Integer)
                Me.m_Clave_Colonia = value
            End Set
        End Property

        Public Property Clave_Poblacion() As Integer
            Get
                Return Me.m_Clave_Poblacion
            End Get
            Set(ByVal value As Integer)
                Me.m_Clave_Poblacion = value
            End Set
        End Property

        Public Property Clave_Entidad_Federativa() As Integer
            Get
                Return Me.m_Clave_Entidad_Federativa
            End Get
            Set(ByVal value As Integer)
                Me.m_Clave_Entidad_Federativa = value
            End Set
        End Property

        Public Property Numero_Predial() As String
            Get
                Return Me.m_Numero_Predial
            End Get
            Set(ByVal value As String)
                Me.m_Numero_Predial = value
            End Set
        End Property

        ''' <summary>
        ''' No sign or range check is made: zero or negative areas are stored as given.
        ''' </summary>
        Public Property Area_Construccion() As Double
            Get
                Return Me.m_Area_Construccion
            End Get
            Set(ByVal value As Double)
                Me.m_Area_Construccion = value
            End Set
        End Property

        Public Property Area_Terreno() As Double
            Get
                Return Me.m_Area_Terreno
            End Get
            Set(ByVal value As Double)
                Me.m_Area_Terreno = value
            End Set
        End Property

        ''' <summary>
        ''' Precio and Precio_Zona are independent; setting one never updates the other, and neither
        ''' is recalculated from the areas.
        ''' </summary>
        Public Property Precio() As Double
            Get
                Return Me.m_Precio
            End Get
            Set(ByVal value As Double)
                Me.m_Precio = value
            End Set
        End Property

        Public Property Precio_Zona() As Double
            Get
                Return Me.m_Precio_Zona
            End Get
            Set(ByVal value As Double)
                Me.m_Precio_Zona = value
            End Set
        End Property

    End Class

End Namespace
