''' <summary>
''' Only behavior is construction, which calls InitializeComponent to build the control's
''' components.
''' </summary>
Public Class ctrlSchedule

    ''' <summary>
    ''' Code touching child components must follow InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
