' Edits one WebLink: Initialize copies its description and URL into the text boxes and sets
' translated captions, OK writes the trimmed text back and saves the item, and Cancel only raises
' onClose without changing it.
Imports Syveza.Entities
Imports Syveza.SharedSession

Public Class CtrlWebLink

  Event onClose()
  Event OnOK()
  Dim _item As WebLink
  Public Sub Initialize(Item As Syveza.Entities.WebLink)
    _item = Item
    txtDescription.Text = Item.Description
    txtURL.Text = Item.URL

    lblName.Text = Session.Translate.GetText("NAME") & ":"
    lblURL.Text = Session.Translate.GetText("ADDRESS") & ":"

    btnOK.Text = Session.Translate.GetText("OK")
    btnCancel.Text = Session.Translate.GetText("CANCEL")
    btnOpen.Text = Session.Translate.GetText("OPEN")

  End Sub


  ''' <summary>
  ''' Initialize must run first, because _item is Nothing until then; OnOK is raised only after Save
  ''' returns.
  ''' </summary>
  Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
    _item.URL = txtURL.Text.Trim
    _item.Description = txtDescription.Text.Trim
    _item.Save()
    RaiseEvent OnOK()
  End Sub

  Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
    RaiseEvent onClose()
  End Sub

End Class
