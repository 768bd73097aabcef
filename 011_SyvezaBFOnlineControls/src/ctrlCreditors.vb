' Lists creditors in a grid bound through the binding source bs to the first table of a dataset
' fetched from the session, with column visibility, headers and order set by permissions, database
' type and translations. Typing in the search box narrows bs by prefix on creditor number, CVR or
' name. Enter, double-click or the edit button either opens the creditor dialog for the current
' row or, when Searchmode is True, stores that row's id and raises onSelectedCreditor so the host
' can read SelectedCreditor. Initialize must run first; each reload rebinds, reapplies SetColumns
' and refreshes the risk tooltips after binding.
Imports System.Reflection
Imports Syveza.Entities
Imports Syveza.Entities.Interop

Public Class ctrlCreditors
    ''' <summary>
    ''' Dataset from the latest LoadData; it is replaced on every reload and only its first table is
    ''' bound to bs.
    ''' </summary>
    Private ds As DataSet = Nothing
    ''' <summary>
    ''' When True, Enter and double-click pick the current row for the host instead of opening it
    ''' for editing.
    ''' </summary>
    Public Searchmode As Boolean = False

    'Represent a current selected creditor
    Public Event onSelectedCreditor()
    ''' <summary>
    ''' Set only by SendSelected; Guid.Empty means nothing is selected, so SelectedCreditor returns
    ''' Nothing, and a failed selection resets it to Empty.
    ''' </summary>
    Private _SelectedId As Guid = Guid.Empty
    ''' <summary>
    ''' Status images for the four risk colours, loaded from the project resources once per control
    ''' instance.
    ''' </summary>
    Private _greenBall As Bitmap = My.Resources.Risika_green
    Private _yellowBall As Bitmap = My.Resources.Risika_yellow
    Private _redBall As Bitmap = My.Resources.Risika_red
    Private _transparentBall As Bitmap = My.Resources.Risika_grey

    ''' <summary>
    ''' The add button follows the Create flag and the toolbar the Read flag of the CREDITORS
    ''' permission; deprecated is passed to LoadData to choose which creditors are listed.
    ''' </summary>
    Sub Initialize(InitialSearch As String, Optional deprecated As Boolean = False)
        Me.BtnAdd.Visible = CType(Session.AccessControl.Permissions.GetPermission("CREDITORS"), AccessProfile).Create
        Me.ToolStrip1.Visible = CType(Session.AccessControl.Permissions.GetPermission("CREDITORS"), AccessProfile).Read
        ' Assigning the text raises TextChanged, so the search filter is set before the data is
        ' loaded.
        txtSearch.Text = InitialSearch
        ' Puts the caret after the initial text so further typing extends the search rather than
        ' replacing it.
        txtSearch.SelectionStart = txtSearch.Text.Length
        txtSearch.SelectionLength = 0
        SetCaptions()

        LoadData(deprecated)
    End Sub

    Private Sub SetCaptions()
        Me.BtnAdd.Text = Session.Translate.GetText("ADD")
        Me.btnEdit.Text = Session.Translate.GetText("EDIT")

    End Sub

    Private Sub HideAllColumns()
        For Each col As DataGridViewColumn In dg.Columns
            col.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Starts from every column hidden, so any column the dataset adds stays hidden unless it is
    ''' listed below; id is named only to keep it hidden.
    ''' </summary>
    Private Sub SetColumns()
        HideAllColumns()
        dg.Columns("id").Visible = False
        dg.Columns("CurrencyCode").Visible = True
        dg.Columns("PaymentDays").Visible = True
        dg.Columns("PhoneNumber").Visible = True
        dg.Columns("CountryCode").Visible = True
        dg.Columns("Country").Visible = True
        dg.Columns("City").Visible = True
        dg.Columns("ZipCode").Visible = True
        dg.Columns("Address1").Visible = True
        dg.Columns("CVR").Visible = True
        dg.Columns("CreditorNumber").Visible = True
        dg.Columns("Name").Visible = True
        dg.Columns("Country").Visible = True
        dg.Columns("Risk").Visible = True

        ' A CONTRACTARCHIVE database hides payment days and both split invoice columns; any other
        ' type shows the split columns only when the customer uses split invoicing.
        Select Case Session.Configuration.GetKeyValue("DBTYPE")
            Case "CONTRACTARCHIVE"
                dg.Columns("PaymentDays").Visible = False
                dg.Columns("SplitInvoice_Use").Visible = False
                dg.Columns("SplitInvoice_FinanceAccount").Visible = False
            Case Else
                If Session.Users.CustomerUsesSplit() Then
                    dg.Columns("SplitInvoice_Use").Visible = True
                    dg.Columns("SplitInvoice_FinanceAccount").Visible = True
                Else
                    dg.Columns("SplitInvoice_Use").Visible = False
                    dg.Columns("SplitInvoice_FinanceAccount").Visible = False
                End If
        End Select

        ' Columns not given a translated header here, such as CVR, Country and CountryCode, keep
        ' the header generated from their data column name.
        dg.Columns("CreditorNumber").HeaderText = Session.Translate.GetText("CRED_NO")
        dg.Columns("Name").HeaderText = Session.Translate.GetText("NAME")
        dg.Columns("Address1").HeaderText = Session.Translate.GetText("ADDRESS1")
        dg.Columns("ZipCode").HeaderText = Session.Translate.GetText("ZIPCODE")
        dg.Columns("City").HeaderText = Session.Translate.GetText("CITY")
        dg.Columns("PhoneNumber").HeaderText = Session.Translate.GetText("PHOnE")
        dg.Columns("PaymentDays").HeaderText = Session.Translate.GetText("CRED_PAYDAYS")
        dg.Columns("CurrencyCode").HeaderText = Session.Translate.GetText("CURRENCY")
        dg.Columns("Risk").HeaderText = Session.Translate.GetText("RISIKA")

        ' Holds the assessment object read by dg_DataBindingComplete to build the Risk tooltips,
        ' so it must stay in the table even while hidden.
        dg.Columns("RisikaAssessment").Visible = False

        dg.Columns("SplitInvoice_Use").HeaderText = Session.Translate.GetText("SPLIT_INVOICE")
        dg.Columns("SplitInvoice_FinanceAccount").HeaderText = Session.Translate.GetText("SPLIT_CRED_INTERACCOUNT")

        dg.SuspendLayout()
        ' Setting DisplayIndex shifts the other columns, so indices are assigned from the highest
        ' down; the final order is id, Name, CreditorNumber, CVR, Address1 and so on up to Risk
        ' last. Each index must be below the column count or the grid throws.
        dg.Columns("Risk").DisplayIndex = 14
        dg.Columns("CountryCode").DisplayIndex = 13
        dg.Columns("Country").DisplayIndex = 12
        dg.Columns("SplitInvoice_FinanceAccount").DisplayIndex = 11
        dg.Columns("SplitInvoice_Use").DisplayIndex = 10
        dg.Columns("CurrencyCode").DisplayIndex = 9
        dg.Columns("PaymentDays").DisplayIndex = 8
        dg.Columns("PhoneNumber").DisplayIndex = 7
        dg.Columns("City").DisplayIndex = 6
        dg.Columns("ZipCode").DisplayIndex = 5
        dg.Columns("Address1").DisplayIndex = 4
        dg.Columns("CVR").DisplayIndex = 3
        dg.Columns("CreditorNumber").DisplayIndex = 2
        dg.Columns("Name").DisplayIndex = 1
        dg.Columns("id").DisplayIndex = 0
        dg.ResumeLayout()
        ' Mono's grid shares the width among the visible Fill columns only on layout, not when a column is hidden.
        dg.PerformLayout()

    End Sub

    ''' <summary>
    ''' Mixes positional and named column access; the positions assume a fixed column order in the
    ''' dataset, as the trailing comments record.
    ''' </summary>
    Private Sub SetColumnsOld()
        Select Case Session.Configuration.GetKeyValue("DBTYPE")
            Case "CONTRACTARCHIVE"
                dg.Columns(0).Visible = False
                dg.Columns("id").Visible = False
                dg.Columns(5).Visible = False ' Address2
                dg.Columns("Address2").Visible = False
                dg.Columns(9).Visible = False ' COUNTRYCODE
                dg.Columns("ContactName").Visible = False
                dg.Columns(10).Visible = False ' ContactName
                dg.Columns("ContactEmail").Visible = False
                dg.Columns(11).Visible = False ' ContactEmail
                dg.Columns("ContactPhone").Visible = False
                dg.Columns(12).Visible = False ' ContactPhone
                dg.Columns("WebSite").Visible = False
                dg.Columns(13).Visible = False ' WebSite
                dg.Columns("PaymentDays").Visible = False
                dg.Columns(14).Visible = False ' PaymentDays
                dg.Columns("Note").Visible = False
                dg.Columns(15).Visible = False ' Note
                dg.Columns("ImportKey").Visible = False
                dg.Columns(16).Visible = True ' ImportKey
                dg.Columns("CurrencyCode").Visible = True
                dg.Columns(17).Visible = False ' CurrencyCode
                dg.Columns("DefaultUser").Visible = False
                dg.Columns(18).Visible = False ' DefaultUser
                dg.Columns("FlowProfileId").Visible = False
                dg.Columns(19).Visible = False ' FlowProfileId
                dg.Columns("InvoiceEmail").Visible = False
                dg.Columns(21).Visible = False ' InvoiceEmail
                dg.Columns("OcrString").Visible = False
                dg.Columns(52).Visible = False ' OcrString
                dg.Columns("SplitInvoice_Use").Visible = False
                dg.Columns(53).Visible = False ' SplitInvoice_Use
                dg.Columns("OIOnotification_sent").Visible = False
                dg.Columns(54).Visible = False ' OIOnotification_sent
                dg.Columns("SplitInvoice_FinanceAccount").Visible = False
            Case Else
                dg.Columns(0).Visible = False ' Id
                dg.Columns(5).Visible = False ' Address2
                dg.Columns(9).Visible = False ' COUNTRYCODE
                dg.Columns(10).Visible = False ' ContactName
                dg.Columns(11).Visible = False ' ContactEmail
                dg.Columns(12).Visible = False ' ContactPhone
                dg.Columns(13).Visible = True ' WebSite
                dg.Columns(14).Visible = False ' PaymentDays
                dg.Columns(15).Visible = False ' Note
                dg.Columns(16).Visible = True ' ImportKey
                dg.Columns(17).Visible = False ' CurrencyCode
                dg.Columns(18).Visible = False ' DefaultUser
                dg.Columns(19).Visible = False ' FlowProfileId
                dg.Columns(53).Visible = False ' SplitInvoice_FinanceAccount
        End Select

        If Session.Users.CustomerUsesSplit() Then
            dg.Columns("SplitInvoice_Use").Visible = True
            dg.Columns("SplitInvoice_FinanceAccount").Visible = True
        Else
            dg.Columns("SplitInvoice_Use").Visible = False
            dg.Columns("SplitInvoice_FinanceAccount").Visible = False
        End If


        dg.Columns(1).HeaderText = Session.Translate.GetText("CRED_NO")
        dg.Columns(3).HeaderText = Session.Translate.GetText("NAME")
        dg.Columns(4).HeaderText = Session.Translate.GetText("ADDRESS1")
        dg.Columns(6).HeaderText = Session.Translate.GetText("ZIPCODE")
        dg.Columns(7).HeaderText = Session.Translate.GetText("CITY")
        dg.Columns(8).HeaderText = Session.Translate.GetText("PHOnE")
        dg.Columns(13).HeaderText = Session.Translate.GetText("CRED_PAYDAYS")
        dg.Columns(16).HeaderText = Session.Translate.GetText("CURRENCY")
        dg.Columns(52).HeaderText = Session.Translate.GetText("SPLIT_INVOICE")
        dg.Columns("SplitInvoice_FinanceAccount").HeaderText = Session.Translate.GetText("SPLIT_CRED_INTERACCOUNT")


        ' Skjul fælles bankkonto
        dg.Columns("defaultaccount").Visible = False

        dg.Columns("NAME").DisplayIndex = 0
        dg.Columns("CRED_NO").DisplayIndex = 1
        dg.Columns("CVR").DisplayIndex = 2
        dg.Columns("ADDRESS1").DisplayIndex = 3
        dg.Columns("ZIPCODE").DisplayIndex = 4
        dg.Columns("CITY").DisplayIndex = 5
        dg.Columns("PHONE").DisplayIndex = 6
        dg.Columns("").DisplayIndex = 7

        dg.Columns(6).DisplayIndex = 5
        dg.Columns(7).DisplayIndex = 6
        dg.Columns(8).DisplayIndex = 7

        ' Custom columns named TXTn, BOLn and DATEn take their headers from translation keys
        ' CREDITOR_CUSTOM_TXTHEADER with n, n+10 and n+20; a column whose text is empty or comes
        ' back as the key wrapped in underscores is treated as unconfigured and hidden.
        For Each col As DataGridViewColumn In dg.Columns
            ' Columns starting with TXT
            If col.Name.ToUpper().StartsWith("TXT") Then
                ' The name minus its prefix is converted implicitly to Integer, so it must be
                ' numeric; TXT4 gives key CREDITOR_CUSTOM_TXTHEADER4.
                Dim textNumber As Integer = col.Name.ToUpper().Replace("TXT", "")
                Dim key As String = "CREDITOR_CUSTOM_TXTHEADER" & textNumber.ToString()
                Dim txt As String = Session.Translate.GetText(key)
                If txt <> "_" & key & "_" And txt <> "" Then
                    col.HeaderText = txt
                Else
                    col.Visible = False
                End If
            End If

            ' Columns starting with BOL
            If col.Name.ToUpper().StartsWith("BOL") Then
                Dim textNumber As Integer = col.Name.ToUpper().Replace("BOL", "")
                ' Offset by 10 so yes/no columns share the key series with text columns; BOL3
                ' gives CREDITOR_CUSTOM_TXTHEADER13.
                Dim key As String = "CREDITOR_CUSTOM_TXTHEADER" & (textNumber + 10).ToString()
                Dim txt As String = Session.Translate.GetText(key)
                If txt <> "_" & key & "_" And txt <> "" Then
                    col.HeaderText = txt
                Else
                    col.Visible = False
                End If
            End If

            ' Columns starting with DATE
            If col.Name.ToUpper().StartsWith("DATE") Then
                Dim textNumber As Integer = col.Name.ToUpper().Replace("DATE", "")
                ' Offset by 20; DATE2 gives CREDITOR_CUSTOM_TXTHEADER22.
                Dim key As String = "CREDITOR_CUSTOM_TXTHEADER" & (textNumber + 20).ToString()
                Dim txt As String = Session.Translate.GetText(key)
                If txt <> "_" & key & "_" And txt <> "" Then
                    col.HeaderText = txt
                Else
                    col.Visible = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The dataset feeds the grid, while the item list fetched with the same flag is used only to
    ''' decide whether editing is possible.
    ''' </summary>
    Private Sub LoadData(Optional ByVal deprecated As Boolean = False)
        ds = Session.Creditors.ItemsAsDataset(deprecated)
        Dim lst = Session.Creditors.Items(deprecated)
        ' Mono's grid regenerates its columns when its handle is created, which would undo SetColumns
        ' in a form not shown yet; the handle is made before binding.
        Dim handle As IntPtr = dg.Handle
        ' Mono's grid keeps its columns when bs is given a table of other columns; unbinding first makes it read them anew.
        dg.DataSource = Nothing
        bs.DataSource = ds.Tables(0)
        dg.DataSource = bs
        ' Must follow the binding, because the columns it shows, hides and orders are generated
        ' from the bound table.
        SetColumns()

        ' With no creditors there is no row to edit, so the edit button is disabled.
        If lst.Count = 0 Then
            btnEdit.Enabled = False
        Else
            btnEdit.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns currently selected creditor
    ''' </summary>
    Public ReadOnly Property SelectedCreditor As Creditor
        Get
            ' Looked up from the session on every read from the id stored by SendSelected, rather
            ' than held as an object.
            If _SelectedId.Equals(Guid.Empty) Then Return Nothing
            Return Session.Creditors.Item(_SelectedId, False)
        End Get
    End Property


    ''' <summary>
    ''' The new creditor is handed to the dialog, and the grid is reloaded whatever the dialog
    ''' result so that a saved creditor appears.
    ''' </summary>
    Private Sub BtnAdd_Click(sender As Object, e As EventArgs) Handles BtnAdd.Click
        Dim creditor As New Creditor(Session)
        Dim ac As New frmCreditor
        ac.Initialize(creditor)
        ac.ShowDialog(Me)
        LoadData()
    End Sub

    ''' <summary>
    ''' Opens the dialog for the current row's id, then copies back each public Creditor property
    ''' whose name matches a grid column, Risk excepted, so the row updates in place without a
    ''' reload. Any failure, including no current cell, is swallowed and nothing changes.
    ''' </summary>
    Public Sub EditSelected()
        Try
            Dim selRow As DataGridViewRow
            selRow = dg.Rows(dg.CurrentCell.RowIndex)
            ' The id cell value is converted implicitly to Guid; the id column exists even though
            ' it is hidden.
            Dim creditorId As Guid = selRow.Cells("id").Value
            Dim ac As New frmCreditor
            ac.Initialize(creditorId)
            ac.ShowDialog(Me)

            ' Reflection keeps the copy in step with the grid: a property is copied only if a
            ' column of the same name exists.
            Dim props As PropertyInfo() = GetType(Creditor).GetProperties()
            For Each p As PropertyInfo In props
                If dg.Columns.Contains(p.Name) AndAlso Not p.Name.Equals("Risk") Then
                    selRow.Cells(p.Name).Value = p.GetValue(ac.Creditor, Nothing)
                End If
            Next
        Catch ex As Exception
            ' do nothing
        End Try
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        EditSelected()
    End Sub

    Private Sub txtSearch_Enter(sender As Object, e As EventArgs) Handles txtSearch.Enter
        txtSearch.SelectionLength = 0
    End Sub

    ''' <summary>
    ''' Enter acts like the grid's Enter; Down moves focus into the grid so the arrow keys then step
    ''' through the rows.
    ''' </summary>
    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Me.Searchmode Then SendSelected() Else EditSelected()
        End If
        If e.KeyCode = Keys.Down Then dg.Select()
    End Sub

    ''' <summary>
    ''' Text that is blank after trimming clears the filter; otherwise the untrimmed text is escaped
    ''' and matched as a prefix against three columns. If the expression still fails, the box and
    ''' filter are cleared, and clearing the box raises this handler again with empty text.
    ''' </summary>
    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        Try
            If txtSearch.Text.Trim() <> "" Then
                Dim searchText As String = EscapeLikeValue(txtSearch.Text)
                bs.Filter = "CreditorNumber like '" & searchText & "%' OR CVR like '" & searchText & "%' OR Name like '" & searchText & "%'"
            Else
                bs.Filter = ""
            End If
        Catch ex As Exception
            txtSearch.Text = ""
            bs.Filter = ""
        End Try
    End Sub

    ''' <summary>
    ''' Makes typed text literal inside a DataColumn LIKE expression: wildcards and brackets are
    ''' wrapped in brackets and a single quote is doubled so it stays inside the quoted literal. For
    ''' example 50%'s becomes 50[%]''s.
    ''' </summary>
    Private Shared Function EscapeLikeValue(value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In value
            Select Case c
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' SuppressKeyPress stops the grid's own Enter handling from moving to the next row, so the row
    ''' acted on stays current.
    ''' </summary>
    Private Sub dg_KeyDown(sender As Object, e As KeyEventArgs) Handles dg.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Me.Searchmode Then SendSelected() Else EditSelected()
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Any failure, such as no current cell, leaves no selection and raises no event.
    ''' </summary>
    Private Sub SendSelected()
        Try
            Dim selRow As DataGridViewRow
            selRow = dg.Rows(dg.CurrentCell.RowIndex)
            Me._SelectedId = selRow.Cells("id").Value

            ' Send RaiseEvent onSelectedCreditor
            RaiseEvent onSelectedCreditor()
        Catch ex As Exception
            _SelectedId = Guid.Empty
        End Try
    End Sub

    Private Sub dg_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellContentClick

    End Sub

    ''' <summary>
    ''' The session's creditor cache is cleared before reloading so the grid is rebuilt from a fresh
    ''' fetch.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Session.Creditors.ClearCache()
        LoadData()
    End Sub

    ''' <summary>
    ''' RowIndex is -1 for the header row, so double-clicking a header neither selects nor edits.
    ''' </summary>
    Private Sub dg_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dg.CellMouseDoubleClick
        If e.RowIndex > -1 Then
            If Searchmode Then SendSelected() Else EditSelected()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the Risk tooltip for every row after each binding completes; the no-data text is
    ''' fetched once and reused.
    ''' </summary>
    Private Sub dg_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dg.DataBindingComplete
        Dim translate As String = Session.Translate.GetText("NO_RISIKA_DATA")

        For Each iRow As DataGridViewRow In dg.Rows
            Dim riskCell As DataGridViewCell = iRow.Cells("Risk")

            ' Both Nothing and DBNull mean the creditor has no assessment, and both get the
            ' no-data tooltip.
            If (Not iRow.Cells("RisikaAssessment").Value Is Nothing) AndAlso (Not DBNull.Value.Equals(iRow.Cells("RisikaAssessment").Value)) Then
                ' The hidden column's value is converted implicitly to the assessment type, so any
                ' other value there would throw.
                Dim RisikaReport As Library.DTO.RisikaAssessment = iRow.Cells("RisikaAssessment").Value
                Dim Score As String = RisikaReport.GetScore()
                If (Not Score Is Nothing) Then
                    ' LOW, MEDIUM and HIGH all take their tooltip from the status translation key;
                    ' any other score, or none, falls back to the no-data text.
                    Select Case Score
                        Case "LOW"
                            riskCell.ToolTipText = Session.Translate.GetText(RisikaReport.GetStatusTranslationKey())
                        Case "MEDIUM"
                            riskCell.ToolTipText = Session.Translate.GetText(RisikaReport.GetStatusTranslationKey())
                        Case "HIGH"
                            riskCell.ToolTipText = Session.Translate.GetText(RisikaReport.GetStatusTranslationKey())
                        Case Else
                            riskCell.ToolTipText = translate
                    End Select
                Else
                    riskCell.ToolTipText = translate
                End If
            Else
                riskCell.ToolTipText = translate 'No Risika data found for the creditor
            End If
        Next
    End Sub
End Class
