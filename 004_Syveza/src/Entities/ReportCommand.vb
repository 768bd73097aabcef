' Parses a command string of the form Name("arg1","arg2") into its name and its quoted arguments,
' and gives each instance a unique placeholder key.
Namespace Entities
    Public Class ReportCommand
        Dim _CommandName As String = String.Empty
        Dim _Arguments As New List(Of String)
        Dim _ReplaceKey As String = String.Empty
        Dim _commandtext As String = String.Empty

        ''' <summary>
        ''' The text must contain an opening parenthesis followed by a quote, or Substring fails.
        ''' For Sum("x","y") the name is Sum, and the argument text drops the name, the parenthesis
        ''' and the last character. Splitting on the quote-comma-quote separator leaves a quote on
        ''' the first and last pieces, which the loop strips, giving x and y. An argument that
        ''' itself contains that separator is split in two.
        ''' </summary>
        Public Sub New(ByVal s As String)
            _commandtext = s
            _CommandName = s.Substring(0, s.IndexOf("("""))
            Dim arguments As String = s.Substring(_CommandName.Length + 1, s.Length - (_CommandName.Length + 2))
            Dim args As String() = Split(arguments, """,""")

            For Each arg As String In args
                If arg.StartsWith("""") Then
                    arg = arg.Substring(1, arg.Length - 1)
                End If
                If arg.EndsWith("""") Then
                    arg = arg.Substring(0, arg.Length - 1)
                End If
                _Arguments.Add(arg)
            Next
        End Sub

        Public ReadOnly Property CommandText() As String
            Get
                Return _commandtext
            End Get
        End Property
        ''' <summary>
        ''' Created on first read as a GUID wrapped in dollar signs, then kept, so one instance
        ''' always returns the same key and different instances get different keys.
        ''' </summary>
        Public ReadOnly Property ReplaceKey() As String
            Get
                If _ReplaceKey = String.Empty Then
                    _ReplaceKey = "$" & Guid.NewGuid.ToString & "$"
                End If
                Return _ReplaceKey
            End Get
        End Property
        ''' <summary>
        ''' Returns the live list, so changes made by callers alter this command's arguments.
        ''' </summary>
        Public ReadOnly Property Arguments() As List(Of String)
            Get
                Return _Arguments
            End Get
        End Property

        Public ReadOnly Property CommandName() As String
            Get
                Return _CommandName
            End Get
        End Property
    End Class
End Namespace
