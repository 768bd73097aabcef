Namespace Entities
    ''' <summary>
    ''' Plain holder for a report's Guid id, key name, description and content. Every field starts
    ''' as Guid.Empty or an empty string, so none is Nothing unless a setter is given Nothing.
    ''' </summary>
    Public Class Report
        Private _Id As Guid = Guid.Empty
        Private _Keyname As String = String.Empty
        Private _Description As String = String.Empty
        Private _ReportData As String = String.Empty

        ''' <summary>
        ''' Returns KeyName, so lists that display the object show its key name. It is an empty
        ''' string until KeyName is set.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return _Keyname
        End Function

        ''' <summary>
        ''' Accepts any Guid, including Guid.Empty, with no check.
        ''' </summary>
        Public Property Id() As Guid
            Get
                Return _Id
            End Get
            Set(ByVal value As Guid)
                _Id = value
            End Set
        End Property

        ''' <summary>
        ''' Any value assigned here, Nothing included, is also what ToString returns.
        ''' </summary>
        Public Property KeyName() As String
            Get
                Return _Keyname
            End Get
            Set(ByVal value As String)
                _Keyname = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property

        ''' <summary>
        ''' Keeps the report content as one string, with no parsing or validation when it is set or
        ''' read.
        ''' </summary>
        Public Property ReportData() As String
            Get
                Return _ReportData
            End Get
            Set(ByVal value As String)
                _ReportData = value
            End Set
        End Property
    End Class
End Namespace
