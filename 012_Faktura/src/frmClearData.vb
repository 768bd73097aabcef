' Lets the user empty database tables, either by ticking them in a list or by picking a preset
' task from a combo box, always after a Yes/No confirmation. Every statement goes through
' Session.Invoices.ExecuteSQL. Task "1" empties the flow, note, owner and transfer tables and
' clears the flow fields on Items. Escape or Cancel closes the form.
Imports Syveza.SharedSession

Public Class frmClearData

    Private Sub btnTruncate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTruncate.Click
        ' One line per checked item. An empty result means nothing is checked, and the same text
        ' is reused in the confirmation and result messages.
        Dim msg As String = ""
        For Each lvi As ListViewItem In lw.CheckedItems
            msg += lvi.Text + vbCrLf
        Next

        If msg = "" Then
            MessageBox.Show("No tables selected", "Truncate tables", _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            If MessageBox.Show("Are you sure to Truncate the following tables?" + vbCrLf + vbCrLf + msg, "Truncate tables", _
               MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                ' Truncate reads lw.CheckedItems again, so the boxes are unchecked only
                ' afterwards. It has no Try, so if a statement throws, the exception leaves this
                ' handler before the success message and the unchecking.
                Truncate()
                MessageBox.Show("The following tables have been truncated:" + vbCrLf + vbCrLf + msg, "Truncate tables", _
               MessageBoxButtons.OK, MessageBoxIcon.Information)
                For Each lvi As ListViewItem In lw.Items
                    lvi.Checked = False
                Next
            End If
        End If
    End Sub

    Private Sub Truncate()
        Dim s As String = "TRUNCATE TABLE [$TAB$]"
        For Each lvi As ListViewItem In lw.CheckedItems
            ' Doubling "]" keeps the name inside the brackets. For example, item text a]b gives
            ' TRUNCATE TABLE [a]]b].
            Session.Invoices.ExecuteSQL(s.Replace("$TAB$", lvi.Text.Replace("]", "]]")))
        Next
    End Sub

    Private Sub frmClearData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

    Private Sub frmClearData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim s1 As String
        Dim s2 As String
        s1 = cboTask.Text
        ' Returning on empty text keeps Substring(0, 1) from throwing on a zero-length string.
        If cboTask.Text.Length = 0 Then Return
        ' Only the first character picks the task. For example, "1 Reset flows" gives "1", and
        ' text starting with anything else matches no Case and does nothing.
        s2 = s1.Substring(0, 1)
        Select Case s2
            Case "1"
                If MessageBox.Show("++All flows, history, and owners will be deleted - are you sure?", _
                           "Reset flows", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    Try
                        ' Each statement is sent on its own, so if one throws, the earlier ones
                        ' have already run and the Catch only reports ex.Message.
                        Session.Invoices.ExecuteSQL("TRUNCATE TABLE FlowReplies")
                        Session.Invoices.ExecuteSQL("TRUNCATE TABLE Flows")
                        Session.Invoices.ExecuteSQL("TRUNCATE TABLE Notes")
                        Session.Invoices.ExecuteSQL("TRUNCATE TABLE Owners")
                        Session.Invoices.ExecuteSQL("TRUNCATE TABLE OwnerArchive")
                        Session.Invoices.ExecuteSQL("TRUNCATE TABLE TransferLog")
                        ' Items rows keep no flow ids pointing at the emptied Flows table, and
                        ' FlowStatus returns to 0.
                        Session.Invoices.ExecuteSQL("UPDATE Items SET CurrentFlowId=NULL, FlowId=NULL, FlowStatus=0, AccountingStatus = NULL")
                        MessageBox.Show("All flowrelated data have been deleted!", "Reset flows", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Catch ex As Exception
                        MessageBox.Show("Resetting flows failed:" + vbCrLf + vbCrLf + ex.Message, "Reset flows", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                End If
        End Select

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub
End Class
