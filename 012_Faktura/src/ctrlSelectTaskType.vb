' A picker for task types: on load it fills the combo box with a single Email report entry whose
' Tag holds the TaskType value, and selects it. Tasktype returns the selected item's Tag, and
' setting it selects the item whose Tag equals the value.
Imports Syveza.BFOnline.Controls

Public Class ctrlSelectTaskType
    Private Sub ctrlSelectTaskType_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadCbo()

        cbo.SelectedIndex = 0
        cbo.Select()
    End Sub

    Private Sub LoadCbo()
        cbo.Items.Clear()

        Dim cbi As New ComboListItem
        cbi.Text = "Email report"
        cbi.Tag = Syveza.TaskType.EMAILREPORT

        cbo.Items.Add(cbi)
    End Sub

    Public Property Tasktype As Syveza.TaskType
        Get
            Dim cbi As ComboListItem = cbo.SelectedItem
            Return cbi.Tag
        End Get
        Set(ByVal value As Syveza.TaskType)
            Try

                For Each item As ComboListItem In cbo.Items
                    ' When no Tag matches, the current selection stays as it is.
                    If item.Tag.Equals(value) Then
                        cbo.SelectedItem = item
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try
        End Set
    End Property
End Class
