''' <summary>
''' Builds one tab per accounting-selective dimension, and each tab holds a
''' ctrlAccountingSelectiveItems initialized with that dimension and the group id. Dimensions loads
''' from the session on first read and is cached. If it yields Nothing, the loop treats it as an
''' empty list. Each Initialize call adds another TabControl to panelTab.
''' </summary>
Public Class ctrlAccountingSelective

    Private _Dimension As List(Of Syveza.Entities.AccountingSelDimension) = Nothing

    Public Sub Initialize(ByVal groupId As Guid)
        Dim tabControl As New TabControl
        panelTab.Controls.Add(tabControl)
        tabControl.Dock = DockStyle.Fill

        For Each d As Syveza.Entities.AccountingSelDimension In If(Dimensions, New List(Of Syveza.Entities.AccountingSelDimension)())
            Dim tp As New TabPage
            ' The page's Tag keeps its dimension object.
            tp.Tag = d
            tp.Text = SharedSession.Session.Translate.GetColumnText("KONTERING", d.ColumnName, d.Caption)
            tabControl.TabPages.Add(tp)

            Dim ctrl As New ctrlAccountingSelectiveItems
            tp.Controls.Add(ctrl)
            ctrl.Dock = DockStyle.Fill
            ctrl.Initialize(d, groupId)
        Next
    End Sub

    Public ReadOnly Property Dimensions As List(Of Syveza.Entities.AccountingSelDimension)
        Get
            ' A Nothing result is not cached, so GetDimensions is called again on the next read.
            If _Dimension Is Nothing Then
                _Dimension = SharedSession.Session.AccountingSelective.GetDimensions()
            End If
            Return _Dimension
        End Get
    End Property

    Private Sub panelTab_TabIndexChanged(sender As Object, e As EventArgs) Handles panelTab.TabIndexChanged

    End Sub
End Class
