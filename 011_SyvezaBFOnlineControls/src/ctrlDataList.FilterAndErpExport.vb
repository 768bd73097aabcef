' Builds filter expressions from typed search values and runs the document list's toolbar and
' context-menu actions: filtering, ERP export, approval, assignment, relations, flows and colour
' marks. Export starts in btnAttain_Click and runs through DoExportErp. DoExportErp first forces
' the open invoice fields to save, then validates each visible selected row through the API and
' collects labelled ids. beginExport then re-exports those ids, sends them in one ExportItems call
' or offers them in an export-status selector. The handlers share the SharedSession objects and
' the docList grid, whose selected rows are the documents each action works on. Handlers wrapped
' in Try report exceptions through SharedSession.Session.Exceptions.Report and do not rethrow.
Imports System.ComponentModel
Imports System.Net.Mail
Imports Syveza.BFOnline.Controls.DocumentList
Imports Syveza.BFOnline.Library.Enums
Imports Syveza.BFOnline.Library.DTO
Imports Syveza.Invoices
Imports Syveza.Entities

Imports Infragistics.Win
Imports System.Text

Imports Syveza.BFOnline.Controls.Export.Functions
Imports SyveZa.BatchFlow4.Controls.Export.Forms
Imports SyveZa.BatchFlow4.Controls.Permissions.Forms

Partial Public Class ctrlDataList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Turns one search value for one column into a condition string, chosen by the type's name; an
    ''' empty result means no condition, as for unknown types or boolean text that is not
    ''' recognised. Column is inserted unquoted, so it must already be a usable column name.
    ''' Malformed numbers, dates or guids throw from CDec, Date.Parse or the Guid constructor and
    ''' are not caught here.
    ''' </summary>
    Private Shared Function Parse(Column As String, Value As String, Type As Type) As String

        ' Matching uses the upper-cased short type name, so String, Int32, Decimal, Double,
        ' DateTime, Boolean and Guid all hit a case regardless of casing.
        Select Case Type.Name.ToUpperInvariant()
            Case "STRING" ' Tekst felter
                Dim result = ""
                ' A leading and trailing * gives a contains match, and every * in the value is
                ' removed afterwards. Example: *ab_c* gives Col LIKE '%ab[_]c%'.
                If Value.EndsWith("*") And Value.StartsWith("*") Then
                    ' A single quote is doubled so the literal stays closed. [ is escaped first as
                    ' [[] so the brackets added for % and _ are not escaped again. % and _ become
                    ' [%] and [_] so they match themselves instead of acting as wildcards.
                    result = String.Format("{0} LIKE '%{1}%'", Column,
                                                Value.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]").Replace("*", ""))
                ElseIf Value.EndsWith("*") Then
                    ' A trailing * only gives a prefix match, e.g. abc* gives Col LIKE 'abc%'.
                    result = String.Format("{0} LIKE '{1}%'", Column,
                                                Value.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]").Replace("*", ""))
                ElseIf Value.StartsWith("*") Then
                    ' A leading * only gives a suffix match, e.g. *abc gives Col LIKE '%abc'.
                    result = String.Format("{0} LIKE '%{1}'", Column,
                                                Value.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]").Replace("*", ""))
                Else
                    ' Without * only quotes are doubled and an equality test is built.
                    result = String.Format("{0} = '{1}'", Column, Value.Replace("'", "''"))
                End If
                Return result
            Case "GUID"
                ' The value is parsed into a Guid and written back in its standard hyphenated
                ' lower-case form, so input with braces or upper-case letters still compares
                ' equal; text that is not a Guid throws FormatException.
                Return String.Format("{0} = '{1}'", Column, (New Guid(Value)).ToString)
            Case "INTEGER", "INT32", "DECIMAL", "DOUBLE" ' Numeriske felter
                ' .. is replaced by a space, then the text is trimmed and split on spaces. 10..20
                ' yields two parts and becomes an interval, while ..20 and 10.. trim to one part
                ' and are told apart below by where the .. stood.
                Dim stringValues = Value.Replace("..", " ").Trim.Split(" ")
                Select Case True
                    Case stringValues.Length = 2 ' Interval
                        ' CDec parses with the current culture, and its ToString may use a comma
                        ' as decimal separator; replacing , with . gives the point form in the
                        ' expression. Example in a comma culture: 1,5..3 gives Col >= 1.5 AND Col
                        ' <= 3.
                        Return String.Format("{0} >= {1} AND {0} <= {2}", Column,
                                             CDec(stringValues(0)).ToString.Replace(",", "."),
                                             CDec(stringValues(1)).ToString.Replace(",", "."))
                    ' ..20 means at most 20: TrimStart drops the leading dots, giving Col <= 20.
                    Case Value.StartsWith("..") ' Mindre eller lig 
                        Return String.Format("{0} <= {1}", Column, CDec(Value.TrimStart(".")).ToString.Replace(",", "."))
                    ' 20.. means at least 20, giving Col >= 20.
                    Case Value.EndsWith("..") ' Større eller lig 
                        Return String.Format("{0} >= {1}", Column, CDec(Value.TrimEnd(".")).ToString.Replace(",", "."))
                    ' A plain number gives an equality test.
                    Case Else ' Lig
                        Return String.Format("{0} = {1}", Column, CDec(Value).ToString.Replace(",", "."))
                End Select
            Case "DATE", "DATETIME" ' DB dato felter
                ' Same split as for numbers; Date.Parse reads each part with the current culture.
                Dim stringValues = Value.Replace("..", " ").Trim.Split(" ")
                Select Case True
                    Case stringValues.Length = 2 ' Interval
                        Dim d1 = Date.Parse(stringValues(0))
                        Dim d2 = Date.Parse(stringValues(1))
                        ' Dates are written as month/day/year literals. The lower bound starts at
                        ' 00:00:00 and the upper ends at 23:59:59, so both end days are included
                        ' whole whatever time part the typed dates carried.
                        Return String.Format("{0} >= '{1}/{2}/{3} 00:00:00' AND {0} <= '{4}/{5}/{6} 23:59:59'", Column,
                                             d1.Month, d1.Day, d1.Year,
                                             d2.Month, d2.Day, d2.Year)
                    ' ..date keeps everything up to the end of that day.
                    Case Value.StartsWith("..") ' Mindre eller lig 
                        Dim d As Date = Date.Parse(Value.TrimStart("."))
                        Return String.Format("{0} <= '{1}/{2}/{3} 23:59:59'", Column, d.Month, d.Day, d.Year)
                    ' date.. keeps everything from the start of that day.
                    Case Value.EndsWith("..") ' Større eller lig 
                        Dim d As Date = Date.Parse(Value.TrimEnd("."))
                        Return String.Format("{0} >= '{1}/{2}/{3} 00:00:00'", Column, d.Month, d.Day, d.Year)
                    ' A single date spans the whole day, using the same start and end times as an
                    ' interval.
                    Case Else ' Lig
                        Dim d As Date = Date.Parse(Value)
                        Return String.Format("{0} >= '{1}/{2}/{3} 00:00:00' AND {0} <= '{1}/{2}/{3} 23:59:59'", Column, d.Month, d.Day, d.Year)
                End Select
            Case "BOOLEAN" ' Logiske felter
                ' True or 1 gives '1' and False or 0 gives '0', ignoring case; any other text
                ' falls through to the empty result.
                If String.Equals(Value, "True", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(Value, "1", StringComparison.OrdinalIgnoreCase) Then Return String.Format("{0} = '1'", Column)
                If String.Equals(Value, "False", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(Value, "0", StringComparison.OrdinalIgnoreCase) Then Return String.Format("{0} = '0'", Column)
            Case Else
        End Select
        ' Reached by unknown types and by unrecognised boolean text; the empty string adds no
        ' condition.
        Return ""
    End Function

    ''' <summary>
    ''' Builds the filter with the parameterless Parse and wraps a non-empty result in parentheses
    ''' before passing it to Search; an empty result calls Search with an empty string.
    ''' </summary>
    Private Sub ApplyFilter()
        Try
            ' Commits a value still being typed in a search cell before the filter is built.
            DataGridView_Search.EndEdit()
            Dim grp As New StringBuilder
            Dim flt = Parse()
            If flt.Length > 0 Then
                If grp.Length > 0 Then
                    grp.AppendFormat(" OR ({0})", flt)
                Else
                    grp.AppendFormat("({0})", flt)
                End If
            End If
            Search(grp.ToString, False)
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.ApplyFilter: " & ex.Message, ex)
        End Try
    End Sub

    Private Sub DataGridView_Search_CellLeave(Sender As Object, Argument As DataGridViewCellEventArgs) Handles DataGridView_Search.CellLeave
        Try
        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.DataGridView_Search_CellLeave: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a control whose lower-cased ToString is faktura.ctrlfields lies in the
    ''' chain of active controls of the active form. The walk stops at a level that is not a
    ''' ContainerControl, because the cast then fails.
    ''' </summary>
    Private Function doSaveFirst() As Boolean
        Dim frm = Form.ActiveForm
        ' With no active form, or an active control that is not a ContainerControl, the loop never
        ' runs and False is returned.
        Dim ccontrolAt As ContainerControl = If(frm Is Nothing, Nothing, TryCast(frm.ActiveControl, ContainerControl))
        Dim inFaktura As Boolean = False

        While ccontrolAt IsNot Nothing And inFaktura = False
            ' The match is on the control's lower-cased ToString text, not on its type.
            If ccontrolAt.ToString.ToLower = "faktura.ctrlfields" Then
                inFaktura = True
                Exit While
            Else
                Try
                    ' An ActiveControl of Nothing also ends the walk, because CType then yields
                    ' Nothing.
                    ccontrolAt = CType(ccontrolAt.ActiveControl, ContainerControl)
                Catch ex As Exception
                    ccontrolAt = Nothing
                End Try
            End If
        End While

        Return inFaktura
    End Function

    ''' <summary>
    ''' Warns, without stopping, when another user holds the current document's lock, then forces
    ''' unsaved invoice field data to be saved and continues only when
    ''' OnEnsureEverythingIsSaved(False) returns True. Each visible selected row is validated for
    ''' export. Rows with no messages, or with messages and the hide flag set, are queued as (Id,
    ''' "Docid (InvoiceNo)") pairs for beginExport, and any messages are shown before exporting.
    ''' </summary>
    Private Sub DoExportErp()
        Try
            Dim litm As ItemLock = SharedSession.Session.Invoices.LockedByWho(SharedSession.Session.Invoices.CurrentRowId)
            ' No warning is shown when the lock is the current user's own or its owner is blank;
            ' the warning is informational and execution goes on.
            If litm.LockedBy IsNot Nothing AndAlso Not litm.IsMe AndAlso Not String.IsNullOrEmpty(litm.LockedBy.Trim()) Then
                MsgBox(SharedSession.Session.Translate.GetText("DOCUMENT_LOCKED_BY").Replace("{0}", litm.LockedBy), MsgBoxStyle.OkOnly, SharedSession.Session.Translate.GetText("WARNING"))
            End If

            'Ensure document data has been saved in database.
            Dim doSaveData = doSaveFirst()

            'Hvis i Faktura-vinduet...
            If doSaveData Then
                ' The flag is raised before TAB is sent; the wait below ends when IsSavingData
                ' turns False or after 10 seconds, whichever comes first.
                Dim st = Date.Now
                SharedSession.Session.Invoices.IsSavingData = True
                Dim activeFrm = Form.ActiveForm
                ' TAB moves focus out of the current field so its pending value is handled;
                ' SendKeys.Send does not wait for processing, hence the message pumping below.
                SendKeys.Send("{TAB}")
                While (SharedSession.Session.Invoices.IsSavingData = True) And ((Date.Now - st).TotalSeconds < 10)
                    ' DoEvents lets the TAB and any save it triggers run on the UI thread, and the
                    ' 100 ms sleep keeps the loop from spinning, so there are at most about 100
                    ' polls.
                    Application.DoEvents()
                    Threading.Thread.Sleep(100)
                End While
            End If

            ' Nothing is validated or exported unless this returns True.
            If SharedSession.Session.Invoices.OnEnsureEverythingIsSaved(False) Then

                Dim lst As New List(Of KeyValuePair(Of Guid, String))
                Dim actStr As New StringBuilder
                Dim doHide As Boolean = False

                For Each rw As UltraWinGrid.UltraGridRow In docList.SelectedRows()

                    ' Hidden rows among the selection are skipped.
                    If rw.Hidden = False Then

                        Dim id As Guid = rw.Cells("Id").Value
                        Dim docId As String = rw.Cells("Docid").Value.ToString
                        Dim invoiceNo As String = rw.Cells("InvoiceNo").Value.ToString
                        ' The first entry of the validation list is the hide flag as text; the
                        ' remaining entries are messages for the user.
                        Dim actions As List(Of String) = SharedSession.Session.ApiClient.DocumentValidation(id, ValidationContext.Export)
                        Dim actits() As String = actions.ToArray

                        If actits.Length > 0 Then
                            ' The entry is converted to Boolean, so it must be text such as True
                            ' or False.
                            doHide = actits(0)

                            ' Shifts the entries one place left and blanks the last slot, dropping
                            ' the flag. Example: {True, A, B} becomes {A, B, Nothing}, which joins
                            ' to A, CrLf, B, CrLf. A list holding only the flag becomes {Nothing}
                            ' and joins to an empty string.
                            For c = 0 To actits.Length - 2
                                actits(c) = actits(c + 1)
                            Next c
                            actits(actits.Length - 1) = Nothing
                        End If

                        Dim rowActions = String.Join(vbCrLf, actits)

                        ' And binds tighter than Or: the row is queued when it has no messages, or
                        ' when it has messages and doHide is True.
                        If Not String.IsNullOrEmpty(rowActions) And doHide Or String.IsNullOrEmpty(rowActions) Then
                            lst.Add(New KeyValuePair(Of Guid, String)(id, docId & " (" & invoiceNo & ")"))
                        End If

                        ' Messages are grouped per document under a translated DOCUMENT heading
                        ' with its Docid, with an extra line between documents.
                        If Not String.IsNullOrEmpty(rowActions) Then
                            If actStr.Length > 0 Then actStr.AppendLine()
                            actStr.Append(SharedSession.Session.Translate.GetText("DOCUMENT"))
                            actStr.Append(" ")
                            actStr.Append(rw.Cells("Docid").Value.ToString)
                            actStr.AppendLine(":")
                            actStr.AppendLine(rowActions)
                        End If
                    End If
                Next rw

                If actStr.Length > 0 Then

                    ' doHide holds the flag from the last row whose validation returned entries.
                    ' When it is False the messages are only shown, and the queued rows are
                    ' exported whatever the dialog returns.
                    If doHide = False Then
                        Using frm As New frmDialog(actStr.ToString, SharedSession.Session.Translate.GetText("ATTAIN_EXPORT"))
                            frm.ShowDialog()

                            beginExport(lst)

                        End Using
                    Else
                        ' When doHide is True the user must answer Yes; any other result exports
                        ' nothing.
                        Using frm As New frmDialogOptional(actStr.ToString,
                                                       SharedSession.Session.Translate.GetText("ATTAIN_EXPORT"),
                                                       SharedSession.Session.Translate.GetText("Continue"))
                            Dim dr As DialogResult = frm.ShowDialog()
                            If dr = DialogResult.Yes Then
                                beginExport(lst)
                            End If
                        End Using
                    End If

                Else
                    ' No messages means every visible selected row was queued and goes straight to
                    ' export.
                    beginExport(lst)
                End If
            End If

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.btnAttain_Click(): " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Marks each given document ExportReady and adds a matching history event, then hides the
    ''' grid's selected documents, not the given ids; an empty list does nothing.
    ''' </summary>
    Public Sub beginExport(Documents As List(Of Guid))

        If Documents.Count > 0 Then

            'Set item flow
            For Each i In Documents
                SharedSession.Session.Flow.SetItemFlowStatus(i, FlowStatus.ExportReady)

                SharedSession.Session.Flow.AddHistoryEvent(i, HistoryEvent.ExportReady, "")
            Next

            docList.HideSelectedDocuments()

        End If
    End Sub


    ''' <summary>
    ''' Routes each (id, label) pair by its existing export statuses. When statuses exist and the
    ''' API token lists more than one integration, they are collected with the label for
    ''' frmExportInfoSelector. Otherwise a document with a status is re-exported to its first
    ''' status's integration type. A document without one is set ExportReady when Export_OldVersion
    ''' is 1, or queued for a single ExportItems call; all of these get an ExportReady history
    ''' event.
    ''' </summary>
    Public Sub beginExport(Documents As List(Of KeyValuePair(Of Guid, String)))

        'Keep documents in export status
        Dim documentsAlreadyExportedList As New List(Of ExportStatusInfo)
        Dim exportList As New List(Of ExportRequestDto)

        If Documents.Count > 0 Then

            'Set item flow
            For Each i In Documents
                Dim exportStatuses As List(Of ExportStatusInfo) =
                    SharedSession.Session.ApiClient.GetExportStatus(i.Key)
                ' Example: a document with two statuses goes to the selector when the token lists
                ' three integrations, but with a single integration it is re-exported to the first
                ' status's IntegrationTypeId.
                If exportStatuses.Count > 0 AndAlso SharedSession.Session.ApiClient.Token.integrations.Count > 1 Then
                    For Each exportStatus In exportStatuses
                        documentsAlreadyExportedList.Add(New ExportStatusInfo(exportStatus.ExportStatusId,
                                                                          exportStatus.ItemId,
                                                                          exportStatus.IntegrationTypeId,
                                                                          exportStatus.Status,
                                                                          exportStatus.Message,
                                                                          i.Value,
                                                                          exportStatus.CreateUpdateDate))
                    Next
                Else
                    If exportStatuses.Any Then
                        SharedSession.Session.ApiClient.
                            ReExportItem(i.Key, exportStatuses.First.IntegrationTypeId)
                    Else
                        If SharedSession.Session.Configuration.GetKeyValue("Export_OldVersion") = "1" Then
                            SharedSession.Session.Flow.SetItemFlowStatus(i.Key, FlowStatus.ExportReady)
                        Else
                            ' All queued requests are sent to the API together in one call after
                            ' the loop.
                            exportList.Add(New ExportRequestDto(i.Key, False, Nothing))
                        End If
                    End If
                    SharedSession.Session.Flow.AddHistoryEvent(i.Key, HistoryEvent.ExportReady, "")
                End If
            Next

            If exportList.Any Then
                SharedSession.Session.ApiClient.ExportItems(exportList)
            End If

            ' Documents handled directly above are already sent or flagged before this dialog
            ' opens. Only OK hides the given rows and refreshes the grid; any other result leaves
            ' all of them visible.
            If documentsAlreadyExportedList.Any Then
                Using dlgExportInfoSelector As New frmExportInfoSelector(documentsAlreadyExportedList, False)
                    If dlgExportInfoSelector.ShowDialog = DialogResult.OK Then
                        For Each d In Documents
                            docList.HideDocumentRow(d.Key)
                        Next
                        docList.RefreshGrid()
                    End If
                End Using
            Else
                'Skjul...
                If docList.SelectedRows.Count > 0 Then
                    ' Rows are hidden one by one by id, and only while the grid still has a
                    ' selection.
                    For Each d In Documents
                        docList.HideDocumentRow(d.Key)
                    Next
                End If
            End If

        End If
    End Sub

    Private Sub btnAttain_Click(Sender As Object, Argument As EventArgs) Handles btnAttain.Click
        DoExportErp()
        ' Row counts are reloaded after export, also when DoExportErp stopped early or caught an
        ' exception.
        SharedSession.Session.Invoices.ReloadTreeMenuRowCounts()
    End Sub

    Private Sub ctxList_Opening(sender As Object, e As CancelEventArgs) Handles ctxList.Opening
        Try
            ' An empty list gets no context menu: cancelling Opening keeps it closed.
            If docList.RowCount = 0 Then
                e.Cancel = True
                Exit Sub
            End If

            ' The column-sort item shows only when the ORDERCOLUMNS permission, cast to
            ' AccessProfile, grants Execute; a permission of another type makes the cast throw,
            ' which is reported below.
            btnSortcolumns.Visible = CType(SharedSession.Session.AccessControl.Permissions.GetPermission("ORDERCOLUMNS"), AccessProfile) _
                .Execute

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.ctxList_Opening():" & ex.Message, ex)
        End Try

    End Sub

    Private Sub FiterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FiterToolStripMenuItem.Click
        ' Toggles advanced search and shows or hides the search buttons to match; FilterF3,
        ' FilterCTRLF and the filter split button do the same.
        CheckBox_AdvancedSearch.Checked = Not CheckBox_AdvancedSearch.Checked
        showNewSearchButtons(CheckBox_AdvancedSearch.Checked)
    End Sub

    Private Sub FilterF3ToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles FilterF3ToolStripMenuItem.Click
        CheckBox_AdvancedSearch.Checked = Not CheckBox_AdvancedSearch.Checked
        showNewSearchButtons(CheckBox_AdvancedSearch.Checked)
    End Sub

    Private Sub SendTilToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendTilToolStripMenuItem.Click, btnApprove.Click, ctxBtnApprove.Click
        Try
            ' btnApprove's visibility gates the menu item and the context entry too, so hiding the
            ' button blocks every route to ApproveDoc.
            If Not btnApprove.Visible Then Exit Sub

            ApproveDoc()

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.SendTilToolStripMenuItem_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub AfvisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AfvisToolStripMenuItem.Click, btnDecline.Click, ctxBtnDecline.Click
        Try
            ' btnDecline's visibility gates all three wired sources in the same way.
            If Not btnDecline.Visible Then Exit Sub

            DeclineDoc()

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.AfvisToolStripMenuItem_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub SendTilToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SendTilToolStripMenuItem1.Click, btnAssign.ButtonClick, btnAssignOther.Click
        Try
            ' btnAssign's visibility gates the menu item and btnAssignOther as well.
            If Not btnAssign.Visible Then Exit Sub

            AssignToOtherUser()

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.SendTilToolStripMenuItem1_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub FilterCTRLFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
        FilterCTRLFToolStripMenuItem.Click
        Try
            CheckBox_AdvancedSearch.Checked = Not CheckBox_AdvancedSearch.Checked
            showNewSearchButtons(CheckBox_AdvancedSearch.Checked)

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.FilterCTRLFToolStripMenuItem_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub dg_SelectionChanged(Sender As Object, Argument As EventArgs)
        Try
            ' Relation buttons and their separators need at least two selected rows, since
            ' relations are made between pairs.
            If docList.SelectedRows.Count > 1 Then
                btnRelate.Visible = True
                btnCancelRelations.Visible = True
                SepRelation1.Visible = True
                SepRelation2.Visible = True
            Else
                btnRelate.Visible = False
                btnCancelRelations.Visible = False
                SepRelation1.Visible = False
                SepRelation2.Visible = False
            End If
            ' Mail, print and save need at least one selected row.
            ToolStripButton_Mail.Enabled = docList.SelectedRows.Count > 0
            ToolStripButton_Print.Enabled = docList.SelectedRows.Count > 0
            ToolStripButton_Save.Enabled = docList.SelectedRows.Count > 0

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.dg_SelectionChanged():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub btnRelate_Click(sender As Object, ByVal e As System.EventArgs) Handles btnRelate.Click
        Try
            Dim docIds As New List(Of Integer)
            ' Each DocId cell is converted to Integer; a non-numeric value throws and is reported
            ' below.
            For Each frow In docList.SelectedRows
                docIds.Add(CType(frow.Cells("DocId").Value, Integer))
            Next

            ' Every ordered pair of distinct ids gets a relation, so both directions are created:
            ' 3 documents give 3 × 2 = 6 CreateItemRelation calls. Equal ids are skipped.
            For Each i1 As Integer In docIds
                For Each i2 As Integer In docIds
                    If i1 <> i2 Then
                        SharedSession.Session.Invoices.CreateItemRelation(i1, i2)
                    End If
                Next
            Next
            ' The count shown is the number of selected rows read above.
            MessageBox.Show("De valgte " & docIds.Count.ToString & " dokumenter er nu relaterede", "Opret relation", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.btnRelate_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub btnCancelRelations_Click(sender As Object, e As EventArgs) Handles btnCancelRelations.Click
        Try
            ' Stops unless the user answers Yes.
            If MessageBox.Show(SharedSession.Session.Translate.GetText("REMOVERELATIONS") & "?",
                               SharedSession.Session.Translate.GetText("REMOVERELATIONS"),
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

            Dim docIds As New List(Of Integer)
            For Each frow In docList.SelectedRows
                docIds.Add(CType(frow.Cells("DocId").Value, Integer))
            Next

            ' Removes relations for every ordered pair of distinct ids, mirroring btnRelate_Click.
            For Each i1 As Integer In docIds
                For Each i2 As Integer In docIds
                    If i1 <> i2 Then
                        SharedSession.Session.Invoices.RemoveItemRelation(i1, i2)
                    End If
                Next
            Next

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.btnCancelRelations_Click():" & ex.Message, ex)
        End Try
    End Sub

    Private Sub doStartFlow()
        beginFlow(GetSelectedRows())
    End Sub

    ''' <summary>
    ''' Starts a flow for each document and removes its row from the list. A document already in a
    ''' flow has that flow cancelled first, and when ChangeFlow_AddNote is 1 the user is asked for a
    ''' note. Cancelling that dialog returns from the whole method, leaving that document and all
    ''' later ones untouched while earlier ones stay processed.
    ''' </summary>
    Friend Sub beginFlow(Documents As List(Of Guid))
        For Each docId As Guid In Documents
            If SharedSession.Session.Flow.DocumentIsInFlow(docId) Then
                If SharedSession.Session.Configuration.GetKeyValue("ChangeFlow_AddNote") = "1" Then
                    Using frm = New frmDeleteNote()
                    frm.Initialize()
                    frm.Text = SharedSession.Session.Translate.GetText("CHANGE_FLOW_ADD_NOTE")
                    frm.lblDeleteNote.Text = SharedSession.Session.Translate.GetText("CHANGE_FLOW_ADD_NOTE_MSG")
                    If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        Dim strNoteText As String = frm.noteText.Trim()
                        ' A blank note is not stored, but the flow change still goes ahead.
                        If strNoteText <> "" Then SharedSession.Session.Notes.Addnote(docId, strNoteText)
                    Else
                        Return
                    End If
                    End Using
                End If
                ' CancelFlow takes the document's id and ends its open flow, so that CreateFlow
                ' can start one of the document's profile.
                CancelSelectedFlow(docId)
                SharedSession.Session.Flow.CreateFlow(docId)
                docList.HideDocumentRow(docId)
            Else
                ' A document not in a flow gets its flow created directly, with no note prompt.
                SharedSession.Session.Flow.CreateFlow(docId)
                docList.HideDocumentRow(docId)
            End If
        Next
    End Sub

    Private Sub btnStartFlow_Click(Sender As Object, Argument As EventArgs) Handles btnStartFlow.Click
        doStartFlow()
    End Sub

    Private Sub btnMarkNone_Click(sender As Object, e As EventArgs) Handles btnMarkNone.Click
        ' The four mark buttons differ only in the ItemMarkColor they pass to SetMarks.
        SetMarks(ItemMarkColor.Blank)
    End Sub

    Private Sub btnMarkRed_Click(sender As Object, e As EventArgs) Handles btnMarkRed.Click
        SetMarks(ItemMarkColor.Red)
    End Sub

    Private Sub btnMarkYollow_Click(sender As Object, e As EventArgs) Handles btnMarkYollow.Click
        SetMarks(ItemMarkColor.Yellow)
    End Sub

    Private Sub btnMarkGreen_Click(sender As Object, e As EventArgs) Handles btnMarkGreen.Click
        SetMarks(ItemMarkColor.Green)
    End Sub


    Private Sub RedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles btnFilterMarkRed.Click
        ' The mark filter items differ only in the ItemMarkColor they pass to FilterOnMarks.
        FilterOnMarks(ItemMarkColor.Red)
    End Sub

    Private Sub BtnFilterList_ButtonClick(sender As Object, e As EventArgs) Handles BtnFilter.ButtonClick
        CheckBox_AdvancedSearch.Checked = Not CheckBox_AdvancedSearch.Checked
        showNewSearchButtons(CheckBox_AdvancedSearch.Checked)
    End Sub

    Private Sub btnFilterMarkBlank_Click(sender As Object, e As EventArgs) Handles btnFilterMarkBlank.Click
        FilterOnMarks(ItemMarkColor.Blank)
    End Sub

    Private Sub btnFilterMarkYellow_Click(sender As Object, e As EventArgs) Handles btnFilterMarkYellow.Click
        FilterOnMarks(ItemMarkColor.Yellow)
    End Sub

    Private Sub btnFilterMarkGreen_Click(sender As Object, e As EventArgs) Handles btnFilterMarkGreen.Click
        FilterOnMarks(ItemMarkColor.Green)
    End Sub

    Private Sub BtnClearFilter_Click(Sender As Object, Argument As EventArgs) Handles BtnClearFilter.Click
        Try
            'reset search textbox
            TextBox_OCRSearch.Text = ""
            TextBox_QuickSearch.Text = ""

            ' Search with an empty filter runs before TreeMenuClick reloads the current tree menu
            ' item. Afterwards advanced search is switched off, its buttons are hidden and all
            ' criteria rows are removed.
            Search("", False)
            TreeMenuClick(_CurrentMenuItem)
            CheckBox_AdvancedSearch.Checked = False
            showNewSearchButtons(CheckBox_AdvancedSearch.Checked)
            DataGridView_Search.Rows.Clear()

        Catch ex As Exception
            SharedSession.Session.Exceptions.Report("ctrlList.BtnClearFilter_Click: " & ex.Message, ex)
        End Try
    End Sub

End Class
