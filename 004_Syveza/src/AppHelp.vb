''' <summary>
''' Raises HelpRequested with the given context so that subscribed handlers can show help.
''' </summary>
Public Class AppHelp
	Public Event HelpRequested(ByVal Context As String)

	Public Sub Displayhelp(ByVal Context As String)
		RaiseEvent HelpRequested(Context)
	End Sub
End Class
