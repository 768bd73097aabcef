' Keeps a combo of the session's enabled users and mirrors its selection in a private field.
' LoadUsers must run first, because SetSelectedByLogin searches only the loaded list. Each
' selection change updates the field that SelectedUser and SelectedUserName read.
Imports Syveza.Entities
Imports Syveza.BFOnline.Library.SharedSession

Public Class ctrlCBOSelectUser
  Private _Selected As User = Nothing
  Private _Users As New List(Of User)

  Public ReadOnly Property SelectedUser() As User
    Get
      Return _Selected
    End Get
  End Property

  ''' <summary>
  ''' Matching ignores case; if no loaded user matches, the current selection stays as it was.
  ''' </summary>
  Public Sub SetSelectedByLogin(Login As String)
    Try
      For Each U As User In _Users
        If U.login.ToLower = Login.ToLower Then
          cboUser.SelectedItem = U
          Dim User As User = cboUser.SelectedItem
          Exit Sub
        End If
      Next
    Catch ex As Exception
      Session.Exceptions.Report("SetSelectedByLogin(Login=" & Login & "):" & ex.Message(), ex)
    End Try
  End Sub

  Public ReadOnly Property SelectedUserName() As String
    Get
      Try
        If _Selected Is Nothing Then Return ""
        Return _Selected.login
      Catch ex As Exception
        Session.Exceptions.Report("ctrlCBOSelectUser.SelectedUserName()" & ex.Message(), ex)
        Return Nothing
      End Try
    End Get
  End Property

  Public Sub LoadUsers(AddBlank As Boolean)
    Try
      _Users.Clear()
      cboUser.Items.Clear()
      ' The blank entry is a string, so it is never added to _Users.
      If AddBlank = True Then cboUser.Items.Add("")
      For Each U As User In Session.Users.Items()
        If U.Enabled = True Then
          _Users.Add(U)
          cboUser.Items.Add(U)
        End If
      Next
    Catch ex As Exception
      Session.Exceptions.Report("ctrlCBOSelectUser.LoadUsers()" & ex.Message(), ex)
    End Try
  End Sub

  Private Sub cboUser_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboUser.SelectedIndexChanged
    Try
      ' Picking the blank string entry fails the conversion to User, so the Catch clears the
      ' selection.
      _Selected = cboUser.SelectedItem
    Catch ex As Exception
      _Selected = Nothing
    End Try
  End Sub
End Class
