' Holds an id, key and description as a plain data object whose properties read and write their
' own fields with no checks. FieldNames supplies matching name strings, except that Id maps to
' NUM_DOC rather than to its own name.
Namespace EntityObjects
	Public Class CLS_Tipos_SubinmueblesInfo
		Private m_id As Integer
		Private m_Clave As String
		Private m_Descripcion As String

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

		Public Class FieldNames
			Public Const Id As String = "NUM_DOC"
			Public Const Clave As String = "Clave"
			Public Const Descripcion As String = "Descripcion"
		End Class

	End Class
End Namespace
