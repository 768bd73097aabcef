''' <summary>
''' The features of the database (Session.Features), each with its enabled flag; ticking or clearing
''' the flag saves the feature.
''' </summary>
Public Class ctrlAdminFeatures
    Inherits UserControl

    Friend WithEvents lw As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .CheckBoxes = True, .FullRowSelect = True}
    ''' <summary>
    ''' True while LoadFeatures fills the list. Setting Checked there raises ItemChecked, and the
    ''' handler must not save during the load.
    ''' </summary>
    Private _Loading As Boolean = False

    Public Sub New()
        lw.Columns.Add("Name", 250)
        lw.Columns.Add("Key", 200)
        lw.Columns.Add("Type", 100)
        Controls.Add(lw)
    End Sub

    Public Sub LoadFeatures()
        _Loading = True
        Try
            lw.Items.Clear()
            For Each f As Syveza.Entities.Feature In Syveza.SharedSession.Session.Features.Items
                Dim lwi As ListViewItem = lw.Items.Add(f.Name)
                lwi.SubItems.Add(f.Key)
                lwi.SubItems.Add(f.Type.ToString)
                lwi.Checked = f.Enabled
                ' The handler reads the feature back from Tag.
                lwi.Tag = f
            Next
        Finally
            ' Finally resets the flag even if reading the features throws, so later ticks still
            ' save.
            _Loading = False
        End Try
    End Sub

    ''' <summary>
    ''' Each tick or untick saves that one feature at once; there is no separate save step.
    ''' </summary>
    Private Sub lw_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lw.ItemChecked
        If _Loading Then Exit Sub
        Dim f As Syveza.Entities.Feature = CType(e.Item.Tag, Syveza.Entities.Feature)
        f.Enabled = e.Item.Checked
        f.Save()
    End Sub
End Class
