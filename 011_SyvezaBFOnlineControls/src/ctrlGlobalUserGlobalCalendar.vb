''' <summary>
''' The global user's calendar for frmGlobalUsersGlobalCalendar: one ctrlGlobalUsersCalendarItem
''' per entry. No part of the program serves calendar entries, so Initialize leaves it empty.
''' </summary>
Public Class ctrlGlobalUserGlobalCalendar
    Inherits UserControl

    Private ReadOnly Items As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False}

    Public Sub New()
        Controls.Add(Items)
    End Sub

    Public Sub Initialize()
        Items.Controls.Clear()
    End Sub
End Class
