' Holds five independent permission flags (read, write, delete, execute and create) with plain
' getters and setters. Nothing links one flag to another, and every flag starts False, so a new
' profile grants nothing until a flag is set.
Namespace Entities
Public Class AccessProfile
    ''' <summary>
    ''' Each property carries the Security category attribute, which a PropertyGrid uses to group
    ''' the flags together. Only Read also carries a Description, which that grid shows for it.
    ''' </summary>
    Private _Read As Boolean = False
    Private _Write As Boolean = False
    Private _Delete As Boolean = False
    Private _Execute As Boolean = False
    Private _Create As Boolean = False

    ' Property Read
    <System.ComponentModel.CategoryAttribute("Security")> _
    <System.ComponentModel.Description("Enables or Disables the selected feature")> _
    Public Property Read() As Boolean
        Get
            Return _Read
        End Get
        Set(ByVal Value As Boolean)
            Me._Read = Value
        End Set
    End Property

    ' Property Write
    <System.ComponentModel.CategoryAttribute("Security")> _
    Public Property Write() As Boolean
        Get
            Return _Write
        End Get
        Set(ByVal Value As Boolean)
            Me._Write = Value
        End Set
    End Property

    ' Property Delete
    <System.ComponentModel.CategoryAttribute("Security")> _
    Public Property Delete() As Boolean
        Get
            Return _Delete
        End Get
        Set(ByVal Value As Boolean)
            Me._Delete = Value
        End Set
    End Property

    ' Property Execute
    <System.ComponentModel.CategoryAttribute("Security")> _
    Public Property Execute() As Boolean
        Get
            Return _Execute
        End Get
        Set(ByVal Value As Boolean)
            Me._Execute = Value
        End Set
    End Property

    ' Property Create
    <System.ComponentModel.CategoryAttribute("Security")> _
    Public Property [Create]() As Boolean
        Get
            Return _Create
        End Get
        Set(ByVal Value As Boolean)
            Me._Create = Value
        End Set
    End Property
End Class
End Namespace
