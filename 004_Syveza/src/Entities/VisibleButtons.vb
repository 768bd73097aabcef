' Exposes show/hide switches for invoice-form buttons as Boolean properties stored in the session
' configuration. Each setter writes "1" or "0" through BolTos under its own key, and most getters
' read the key back with CBool, which turns "1" into True and "0" into False. Reading can write:
' when a getter's read fails, it stores a default under the key, so the first read of an
' unconvertible value also repairs it. btnScan differs by testing for "1" directly and defaulting
' to hidden.
Namespace Entities
	''' <summary>
	''' Class defining visible buttons on invoice form
	''' </summary>
	''' <remarks></remarks>
	Public Class VisibleButtons
		Private _session As Session

		Public Sub New(ByRef ses As Session)
			_session = ses
		End Sub

		''' <summary>
		''' Produces the "1"/"0" form, which both CBool in the getters and the literal "1" test in
		''' btnScan read correctly.
		''' </summary>
		Private Function BolTos(Value As Boolean) As String
			If Value = True Then
				Return "1"
			Else
				Return "0"
			End If
		End Function

		Public Property btnSaveDoc As Boolean
			Set(value As Boolean)
				_session.Configuration.SetKeyValue("btn_savedoc", BolTos(value))
			End Set

			Get
				' If the stored value cannot be converted, the key is reset to "1" and this read
				' returns True. The other getters except btnScan do the same.
				Dim Ret As Boolean
				Try
					Ret = CBool(_session.Configuration.GetKeyValue("btn_savedoc"))
				Catch ex As Exception
					_session.Configuration.SetKeyValue("btn_savedoc", "1")
					Ret = True
				End Try

				Return Ret
			End Get
		End Property

		Public Property btnMailDoc As Boolean
			Set(value As Boolean)
				_session.Configuration.SetKeyValue("btn_maildoc", BolTos(value))
			End Set

			Get
				Dim Ret As Boolean
				Try
					Ret = CBool(_session.Configuration.GetKeyValue("btn_maildoc"))
				Catch ex As Exception
					_session.Configuration.SetKeyValue("btn_maildoc", "1")
					Ret = True
				End Try

				Return Ret
			End Get
		End Property

		Public Property btnPrint As Boolean
			Set(value As Boolean)
				_session.Configuration.SetKeyValue("btn_print", BolTos(value))
			End Set

			Get
				Dim Ret As Boolean
				Try
					Ret = CBool(_session.Configuration.GetKeyValue("btn_print"))
				Catch ex As Exception
					_session.Configuration.SetKeyValue("btn_print", "1")
					Ret = True
				End Try

				Return Ret
			End Get
		End Property

		Public Property btnScan As Boolean
			Set(value As Boolean)
				_session.Configuration.SetKeyValue("btn_scan", BolTos(value))
			End Set

			Get
				Try
					' Only an exact "1" counts as True here. Values such as "True" or "-1", which
					' CBool would accept in the other getters, read as False.
					If _session.Configuration.GetKeyValue("btn_scan") = "1" Then
						Return True
					Else
						Return False
					End If
				Catch ex As Exception
					' After the reset to "0" the getter reaches its end without a Return, so it
					' yields the Boolean default False, which matches the stored value.
					_session.Configuration.SetKeyValue("btn_scan", "0")
				End Try
			End Get
		End Property

		Public Property btnOpenFolder As Boolean
			Set(value As Boolean)
				' The stored key is "btn_open", which does not follow the property name; anything
				' reading the configuration directly must use this key.
				_session.Configuration.SetKeyValue("btn_open", BolTos(value))
			End Set

			Get
				Dim Ret As Boolean
				Try
					Ret = CBool(_session.Configuration.GetKeyValue("btn_open"))
				Catch ex As Exception
					_session.Configuration.SetKeyValue("btn_open", "1")
					Ret = True
				End Try

				Return Ret
			End Get
		End Property

		Public Property btnExcel As Boolean
			Set(value As Boolean)
				_session.Configuration.SetKeyValue("btn_excel", BolTos(value))
			End Set

			Get
				Dim Ret As Boolean
				Try
					Ret = CBool(_session.Configuration.GetKeyValue("btn_excel"))
				Catch ex As Exception
					_session.Configuration.SetKeyValue("btn_excel", "1")
					Ret = True
				End Try

				Return Ret
			End Get
		End Property

		Public Property btnEditCreditor As Boolean
			Set(value As Boolean)
				' The stored key is the shortened "btn_editcred".
				_session.Configuration.SetKeyValue("btn_editcred", BolTos(value))
			End Set

			Get
				Dim Ret As Boolean
				Try
					Ret = CBool(_session.Configuration.GetKeyValue("btn_editcred"))
				Catch ex As Exception
					_session.Configuration.SetKeyValue("btn_editcred", "1")
					Ret = True
				End Try

				Return Ret
			End Get
		End Property

		Public Property btnDebug As Boolean
			Set(value As Boolean)
				_session.Configuration.SetKeyValue("btn_debug", BolTos(value))
			End Set

			Get
				Dim Ret As Boolean
				Try
					Ret = CBool(_session.Configuration.GetKeyValue("btn_debug"))
				Catch ex As Exception
					' As with the other CBool getters, an unreadable value is reset to shown, so
					' the debug button becomes visible after such a read.
					_session.Configuration.SetKeyValue("btn_debug", "1")
					Ret = True
				End Try

				Return Ret
			End Get
		End Property
	End Class
End Namespace
