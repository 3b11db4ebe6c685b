' Holds an id, key and Uso text as a plain data object; each property reads or writes its own
' field with no checks, and FieldNames gives matching name strings, with Id mapped to NUM_DOC.
Namespace EntityObjects
	Public Class CLS_Usos_InmueblesInfo
		Private m_id As Integer
		Private m_Clave As String
		Private m_Uso As String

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

		Public Property Uso() As String
			Get
				Return m_Uso
			End Get
			Set
				m_Uso = Value
			End Set
		End Property

		Public Class FieldNames
			Public Const Id As String = "NUM_DOC"
			Public Const Clave As String = "Clave"
			Public Const Uso As String = "Uso"
		End Class

	End Class
End Namespace
