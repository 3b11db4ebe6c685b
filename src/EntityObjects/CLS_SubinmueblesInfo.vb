' Holds one Subinmueble record as plain fields: its own keys, Integer keys named after related
' records, a predial number, areas, prices, a contract number and a multiple-occupancy flag. Every
' property only reads or writes its backing field with no checks. FieldNames gives one constant
' per property, and each matches the property name except Id, whose value is "NUM_DOC".
Namespace EntityObjects
Public Class CLS_SubinmueblesInfo

#Region " Miembros "

    ''' <summary>
    ''' Id is an Integer defaulting to 0, while Clave is a separate String defaulting to Nothing;
    ''' neither is derived from the other.
    ''' </summary>
    Dim m_id As Integer

    Public Property Id()As Integer
        Get
            Return Me.m_id
        End Get
        Set(ByVal Value  As Integer)
            Me.m_id = Value
        End Set
    End Property
    Dim m_Clave As String

    Public Property Clave()As String
        Get
            Return Me.m_Clave
        End Get
        Set(ByVal Value  As String)
            Me.m_Clave = Value
        End Set
    End Property
    ''' <summary>
    ''' Clave_Inmobiliaria, Clave_Inmueble, Clave_Colonia, Clave_Poblacion and
    ''' Clave_Entidad_Federativa are Integers while Clave itself is a String, so comparing them
    ''' needs a conversion.
    ''' </summary>
    Dim m_Clave_Inmobiliaria As Integer

    Public Property Clave_Inmobiliaria()As Integer
        Get
            Return Me.m_Clave_Inmobiliaria
        End Get
        Set(ByVal Value  As Integer)
            Me.m_Clave_Inmobiliaria = Value
        End Set
    End Property
    Dim m_Clave_Inmueble As Integer

    Public Property Clave_Inmueble()As Integer
        Get
            Return Me.m_Clave_Inmueble
        End Get
        Set(ByVal Value  As Integer)
            Me.m_Clave_Inmueble = Value
        End Set
    End Property
    Dim m_Descripcion As String

    Public Property Descripcion()As String
        Get
            Return Me.m_Descripcion
        End Get
        Set(ByVal Value  As String)
            Me.m_Descripcion = Value
        End Set
    End Property
    Dim m_Direccion As String

    Public Property Direccion()As String
        Get
            Return Me.m_Direccion
        End Get
        Set(ByVal Value  As String)
            Me.m_Direccion = Value
        End Set
    End Property
    Dim m_Clave_Colonia As Integer

    Public Property Clave_Colonia()As Integer
        Get
            Return Me.m_Clave_Colonia
        End Get
        Set(ByVal Value  As Integer)
            Me.m_Clave_Colonia = Value
        End Set
    End Property
    Dim m_Clave_Poblacion As Integer

    Public Property Clave_Poblacion()As Integer
        Get
            Return Me.m_Clave_Poblacion
        End Get
        Set(ByVal Value  As Integer)
            Me.m_Clave_Poblacion = Value
        End Set
    End Property
    Dim m_Clave_Entidad_Federativa As Integer

    Public Property Clave_Entidad_Federativa()As Integer
        Get
            Return Me.m_Clave_Entidad_Federativa
        End Get
        Set(ByVal Value  As Integer)
            Me.m_Clave_Entidad_Federativa = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept as a String, so leading zeros and non-digit characters survive exactly as entered.
    ''' </summary>
    Dim m_Numero_Predial As String

    Public Property Numero_Predial()As String
        Get
            Return Me.m_Numero_Predial
        End Get
        Set(ByVal Value  As String)
            Me.m_Numero_Predial = Value
        End Set
    End Property
    ''' <summary>
    ''' Area_Construccion and Area_Terreno accept any Double, including negatives. No unit is
    ''' enforced, and neither area affects the prices.
    ''' </summary>
    Dim m_Area_Construccion As Double

    Public Property Area_Construccion()As Double
        Get
            Return Me.m_Area_Construccion
        End Get
        Set(ByVal Value  As Double)
            Me.m_Area_Construccion = Value
        End Set
    End Property
    Dim m_Area_Terreno As Double

    Public Property Area_Terreno()As Double
        Get
            Return Me.m_Area_Terreno
        End Get
        Set(ByVal Value  As Double)
            Me.m_Area_Terreno = Value
        End Set
    End Property
    ''' <summary>
    ''' Precio and Precio_Zona are stored independently and are not computed from the areas or from
    ''' each other.
    ''' </summary>
    Dim m_Precio As Double

    Public Property Precio()As Double
        Get
            Return Me.m_Precio
        End Get
        Set(ByVal Value  As Double)
            Me.m_Precio = Value
        End Set
    End Property
    Dim m_Precio_Zona As Double

    Public Property Precio_Zona()As Double
        Get
            Return Me.m_Precio_Zona
        End Get
        Set(ByVal Value  As Double)
            Me.m_Precio_Zona = Value
        End Set
    End Property


    ''' <summary>
    ''' NumeroContrato defaults to 0 and OcupacionMultiple to False until set.
    ''' </summary>
    Public Property NumeroContrato As Integer
    Public Property OcupacionMultiple As Boolean
 
#End Region

    ''' <summary>
    ''' Contiene los nombres de las propiedades de la clase
    ''' </summary>
    Public Class FieldNames
        ''' <summary>
        ''' Lookups through Id use the text "NUM_DOC"; every other constant here equals its property
        ''' name.
        ''' </summary>
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const Clave_Inmobiliaria As String = "Clave_Inmobiliaria"
        Public Const Clave_Inmueble As String = "Clave_Inmueble"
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
        Public Const NumeroContrato As String = "NumeroContrato"
        Public Const OcupacionMultiple As String = "OcupacionMultiple"
    End Class

End Class
End Namespace
