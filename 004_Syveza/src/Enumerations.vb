Public Class Enumerations
	''' <summary>
	''' Members after UNKNOWN number upward from 1 in declaration order, so inserting one shifts
	''' every later value.
	''' </summary>
	Enum enumColumnType
		UNKNOWN = 0
		COMBOLIST
		SEARCH
		MONEY
		NOTE
		TEXTFIELD
		COMBOLIST_STATIC
		BIT
		DATO
		CREDITOR
		CURRENCY
		CBOFLOW
		CBOTEMPL
		NUMERIC
		DOCTYPE
	End Enum
	Enum enumRuntimeMode
		Normal = 0
		Debug = 1
	End Enum
#Region "Collections"
	Public Enum CollapseMode
		Open
		Close
	End Enum
	Public Enum CollectionLoadOption
		UseCache
		ForceReload
	End Enum
#End Region
	''' <summary>
	''' There is no zero member, so a default-initialised variable matches neither mode.
	''' </summary>
	Public Enum enumEditRowMode
		''' <summary>
		''' Menu 2 visible, row double click opens new window for row edit
		''' </summary>
		WindowPopup = 1
		''' <summary>
		''' Menu 2 invisible, row clck selects the row and document. Menu 2 select opens editor over document.
		''' </summary>
		DocumentDropDown = 2
	End Enum

End Class
