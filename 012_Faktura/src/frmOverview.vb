''' <summary>
''' Overview of the documents in flow (Flow.GetActiveFlowsAsDataset), read only.
''' </summary>
Public Class frmOverview
    Inherits Form

    Friend WithEvents dg As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .AllowUserToDeleteRows = False, .BackgroundColor = SystemColors.Window}

    Public Sub New()
        Size = New Size(800, 500)
        Controls.Add(dg)
    End Sub

    ''' <summary>
    ''' The title and data are fetched on Load rather than in the constructor, so the shared session
    ''' must be ready when the form is first shown.
    ''' </summary>
    Private Sub frmOverview_Load(sender As Object, e As EventArgs) Handles Me.Load
        Text = Syveza.SharedSession.Session.Translate.GetText("DOCUMENT_OVERVIEW")
        Dim ds As DataSet = Syveza.SharedSession.Session.Flow.GetActiveFlowsAsDataset()
        ' Only the first table is bound; a null or table-less result leaves the grid blank.
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then dg.DataSource = ds.Tables(0)
    End Sub
End Class
