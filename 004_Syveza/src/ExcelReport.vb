''' <summary>
''' A plain data holder for a report entry, with an id, name, description and active flag behind
''' unchecked getters and setters. The values start at Guid.Empty, empty strings and False.
''' </summary>
Public Class ExcelReport

#Region "Public Properties"
    Private _id As Guid = Guid.Empty
    Private _Name As String = String.Empty
    Private _Description As String = String.Empty
    Private _Active As Boolean = False

    ''' <summary>
    ''' Returns the name, so list and combo controls that display items by ToString show the report
    ''' name.
    ''' </summary>
    Public Overrides Function ToString() As String

        Return _Name
    End Function

    Property [Name] As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property [ID] As Guid
        Get
            Return _id
        End Get
        Set(ByVal value As Guid)
            _id = value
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

    Public Property [IsActive] As Boolean
        Get
            Return _Active
        End Get
        Set(ByVal value As Boolean)
            _Active = value
        End Set
    End Property
#End Region

End Class
