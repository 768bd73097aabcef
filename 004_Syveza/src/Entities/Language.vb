' Immutable pair of a language key and a display name, both set only by the constructor; ToString
' returns the name, so controls that list the object show the name.
Namespace Entities
Public Class Language
    Private _LanguageKey As String = String.Empty
    Private _LanguageName As String = String.Empty

    Public Sub New(ByVal LanKey As String, ByVal LanName As String)
        _LanguageKey = LanKey
        _LanguageName = LanName
    End Sub
    Public Overrides Function ToString() As String
        Return _LanguageName
    End Function
    Public ReadOnly Property LanguageKey() As String
        Get
            Return _LanguageKey
        End Get
    End Property
    Public ReadOnly Property LanguageName() As String
        Get
            Return _LanguageName
        End Get
    End Property
End Class
End Namespace
