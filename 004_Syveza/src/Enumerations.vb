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
		' The names the field editors use (ctrlField, ctrlSearchField, ctrlFields, ctrlSearchFields in Faktura).
		eString = TEXTFIELD
		eList = SEARCH
		eCreditor = CREDITOR
		eBoolean = COMBOLIST
		eMoney = MONEY
		eBool = BIT
		eText = NOTE
		eDate = DATO
		eDisplay = CURRENCY
		eStepFlow = CBOFLOW
		eDocumentType = DOCTYPE
		eTemplate = CBOTEMPL
		ccText = TEXTFIELD
		ccTextbox = SEARCH
		ccCreditor = CREDITOR
		ccCombobox = COMBOLIST
		ccMoney = MONEY
		ccNumeric = NUMERIC
		ccCheckbox = BIT
		ccNote = NOTE
		ccDato = DATO
		ccExchangeRate = CURRENCY
		ccFlow = CBOFLOW
		ccTemplate = CBOTEMPL
		DropDownList = COMBOLIST
		JournalList = COMBOLIST_STATIC
		SearchList = SEARCH
		OCR = CBOTEMPL
		Calendar = DATO
		FileItem = DOCTYPE
		HiddenMemo = NUMERIC
		TemplateOrder = CBOTEMPL
	End Enum
	Enum enumRuntimeMode
		Normal = 0
		Debug = 1
	End Enum
#Region "Collections"
	Public Enum CollapseMode
		Open
		Close
		Expand = Open
		Detatched = Close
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
