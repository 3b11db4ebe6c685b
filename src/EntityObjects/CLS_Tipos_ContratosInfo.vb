' Holds one contract type's settings as a plain data object: id, key, description, renewal month,
' a duration split into years and months, eight Boolean flags, collection, currency and discount
' strings, a Double tax rate, a format string and a list of detail rows. Every property reads or
' writes its backing field directly, with no validation, conversion or side effects. The nested
' FieldNames class pairs each property with a name string, and Details holds three more name
' strings for detail entries.
Namespace EntityObjects
	Public Class CLS_Tipos_ContratosInfo
		''' <summary>
		''' Until set, fields keep the language defaults: 0 for the Integers and IVA, False for
		''' every flag, and Nothing for the strings and the detail list.
		''' </summary>
		Private m_id As Integer
		Private m_Clave As String
		Private m_Descripcion As String
        ''' <summary>
        ''' Any Integer is accepted, so values outside 1 to 12 are stored as given.
        ''' </summary>
        Private m_Mes_Renovacion As Integer
        ''' <summary>
        ''' Years and months are kept apart and never combined or normalized: setting 1 year and 14
        ''' months stores exactly those two numbers.
        ''' </summary>
        Private m_Duracion_Anos As Integer
        Private m_Duracion_Meses As Integer
        ''' <summary>
        ''' The eight B_ flags are independent of each other; setting one to True clears none of the
        ''' others.
        ''' </summary>
        Private m_B_Especifica_Fianza As Boolean
        Private m_B_Especifica_Fiador As Boolean
        Private m_B_Renta_Gravada As Boolean
        Private m_B_Salario_Minimo As Boolean
        Private m_B_INPC As Boolean
        Private m_B_INPCRARN As Boolean
        Private m_B_Precio_Mercado As Boolean
        Private m_B_Otros As Boolean
        ''' <summary>
        ''' Cobro and Descuento are plain strings, so no numeric format is enforced on them.
        ''' </summary>
        Private m_Cobro As String
        Private m_Clave_Moneda As String
        Private m_Descuento As String
        ''' <summary>
        ''' Stored exactly as assigned, with no rounding or range check.
        ''' </summary>
        Private m_IVA As Double
        Private m_DETALLE As List(Of CLS_Tipos_ContratosDetallesInfo)
        Private m_Formato_Contrato As String

		Public Property Id() As Integer
			Get
				Return m_id
			End Get
			Set
				m_id = Value
			End Set
		End Property

		Public Property Clave() As String
			Get
				Return m_Clave
			End Get
			Set
				m_Clave = Value
			End Set
		End Property

		Public Property Descripcion() As String
			Get
				Return m_Descripcion
			End Get
			Set
				m_Descripcion = Value
			End Set
		End Property

		Public Property Mes_Renovacion() As Integer
			Get
				Return m_Mes_Renovacion
			End Get
			Set
				m_Mes_Renovacion = Value
			End Set
		End Property

		Public Property Duracion_Anos() As Integer
			Get
				Return m_Duracion_Anos
			End Get
			Set
				m_Duracion_Anos = Value
			End Set
		End Property

		Public Property Duracion_Meses() As Integer
			Get
				Return m_Duracion_Meses
			End Get
			Set
				m_Duracion_Meses = Value
			End Set
		End Property

		Public Property B_Especifica_Fianza() As Boolean
			Get
				Return m_B_Especifica_Fianza
			End Get
			Set
				m_B_Especifica_Fianza = Value
			End Set
		End Property

		Public Property B_Especifica_Fiador() As Boolean
			Get
				Return m_B_Especifica_Fiador
			End Get
			Set
				m_B_Especifica_Fiador = Value
			End Set
		End Property

		Public Property B_Renta_Gravada() As Boolean
			Get
				Return m_B_Renta_Gravada
			End Get
			Set
				m_B_Renta_Gravada = Value
			End Set
		End Property

		Public Property B_Salario_Minimo() As Boolean
			Get
				Return m_B_Salario_Minimo
			End Get
			Set
				m_B_Salario_Minimo = Value
			End Set
		End Property

		Public Property B_INPC() As Boolean
			Get
				Return m_B_INPC
			End Get
			Set
				m_B_INPC = Value
			End Set
		End Property

		Public Property B_INPCRARN() As Boolean
			Get
				Return m_B_INPCRARN
			End Get
			Set
				m_B_INPCRARN = Value
			End Set
		End Property

		Public Property B_Precio_Mercado() As Boolean
			Get
				Return m_B_Precio_Mercado
			End Get
			Set
				m_B_Precio_Mercado = Value
			End Set
		End Property

		Public Property B_Otros() As Boolean
			Get
				Return m_B_Otros
			End Get
			Set
				m_B_Otros = Value
			End Set
		End Property

		Public Property Cobro() As String
			Get
				Return m_Cobro
			End Get
			Set
				m_Cobro = Value
			End Set
		End Property

		Public Property Clave_Moneda() As String
			Get
				Return m_Clave_Moneda
			End Get
			Set
				m_Clave_Moneda = Value
			End Set
		End Property

		Public Property Descuento() As String
			Get
				Return m_Descuento
			End Get
			Set
				m_Descuento = Value
			End Set
		End Property

        Public Property IVA() As Double
            Get
                Return m_IVA
            End Get
            Set(ByVal value As Double)
                m_IVA = value
            End Set
        End Property

        ''' <summary>
        ''' The getter hands out the stored list reference itself, so items added or removed through
        ''' it change this object's detail rows. The setter keeps the caller's list rather than a
        ''' copy, and reading before any assignment yields Nothing.
        ''' </summary>
        Public Property Detalle() As List(Of CLS_Tipos_ContratosDetallesInfo)
            Get
                Return Me.m_DETALLE
            End Get
            Set(ByVal value As List(Of CLS_Tipos_ContratosDetallesInfo))
                Me.m_DETALLE = value
            End Set
        End Property

        Public Property Formato_Contrato() As String
            Get
                Return m_Formato_Contrato
            End Get
            Set(ByVal value As String)
                m_Formato_Contrato = value
            End Set
        End Property

		''' <summary>
		''' Each constant's value equals its property's name except Id, whose value is NUM_DOC; the
		''' order differs from the properties, with IVA placed last.
		''' </summary>
		Public Class FieldNames
			Public Const Id As String = "NUM_DOC"
			Public Const Clave As String = "Clave"
			Public Const Descripcion As String = "Descripcion"
			Public Const Mes_Renovacion As String = "Mes_Renovacion"
			Public Const Duracion_Anos As String = "Duracion_Anos"
			Public Const Duracion_Meses As String = "Duracion_Meses"
			Public Const B_Especifica_Fianza As String = "B_Especifica_Fianza"
			Public Const B_Especifica_Fiador As String = "B_Especifica_Fiador"
			Public Const B_Renta_Gravada As String = "B_Renta_Gravada"
			Public Const B_Salario_Minimo As String = "B_Salario_Minimo"
			Public Const B_INPC As String = "B_INPC"
			Public Const B_INPCRARN As String = "B_INPCRARN"
			Public Const B_Precio_Mercado As String = "B_Precio_Mercado"
			Public Const B_Otros As String = "B_Otros"
			Public Const Cobro As String = "Cobro"
			Public Const Clave_Moneda As String = "Clave_Moneda"
			Public Const Descuento As String = "Descuento"
            Public Const Formato_Contrato As String = "Formato_Contrato"
            Public Const IVA As String = "IVA"
        End Class

        ''' <summary>
        ''' None of these three names matches a property of this class.
        ''' </summary>
        Public Class Details
            Public Const Clave_Concepto As String = "Clave_Concepto"
            Public Const Descripcion_Cobro As String = "Descripcion_Cobro"
            Public Const Monto_Cobro As String = "Monto_Cobro"
        End Class
	End Class
End Namespace
