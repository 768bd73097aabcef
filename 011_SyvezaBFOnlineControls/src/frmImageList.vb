' Shows a list of items given by Guid with a translated title. Deleting one in the embedded list
' control clears its owners, marks it Deleted and sets HasDeleted for the caller to read after
' closing.
Imports Syveza.BFOnline.Library

Public Class frmImageList
    Public Property HasDeleted As Boolean = False
    Public Sub Initialize(ByVal List As List(Of Guid))
        ctImageList.Initialize(List)

        Me.Text = SharedSession.Session.Translate.GetText("DOCUMENTS")
    End Sub
    Private Sub ctImageList_onDelete(ByVal id As System.Guid) Handles ctImageList.onDelete
        Try
            SharedSession.Session.Flow.ClearOwners(id)
            SharedSession.Session.Flow.SetItemFlowStatus(id, FlowStatus.Deleted)

            ' Set only when both calls succeed; an exception is reported instead and leaves the
            ' flag unchanged.
            HasDeleted = True
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("frmImageList.onDelete():" & ex.Message, ex)
        End Try
    End Sub
    Private Sub frmImageList_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
