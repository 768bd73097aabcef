' Links a document to a user login: it finds the item id for the entered document number and
' inserts both into ownerarchive, showing success or the error text.
Imports Syveza.SharedSession
Imports System.Data

Public Class frmJalneraArchive
  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    Try
      Dim res As New DataSet, itemid As Guid = Nothing
      res = Session.Invoices.ExecuteSQL("select id from items where docid=" & Long.Parse(DocId.Text).ToString)
      ' If no item matches, this line throws and the catch shows the message.
      itemid = CType(res.Tables(0).Rows(0).Item("id"), Guid)
      Session.Invoices.ExecuteSQL("insert into ownerarchive (documentid,userlogin) values ('" & itemid.ToString & "','" & Login.Text.Replace("'", "''") & "')")

      MsgBox("done")
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub
End Class
