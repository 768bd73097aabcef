''' <summary>
''' Creates a split relation that links the creditor held by a ctrlCreditor to a user, a step-flow
''' profile and a split ID. The constructor fills the user list with display names. When the
''' SPLIT_ALL_FLOWS setting is 1 it also fills the flow list once with every cached flow profile.
''' Otherwise the flow list is rebuilt from the chosen user's flows each time the user changes or
''' the flow box is clicked. Add turns the display name into a login and requires all three values.
''' It then checks the split ID for duplicates, saves the relation, closes the form and has the
''' creditor control reload its splits.
''' </summary>
Public Class frmAddSplitRelationCreditor

    ''' <summary>
    ''' Id given by the caller and passed unchanged as the last argument of createSplitRelation.
    ''' </summary>
    Dim Split_ID As New Guid()
    Dim _SplitVL_Creditor As ctrlCreditor = Nothing
    ''' <summary>
    ''' Split ID given by the caller. Blank IDs are rejected before the comparison in AddBtn_Click,
    ''' so the empty default never skips the duplicate check.
    ''' </summary>
    Dim _splitID As String = ""
    Dim _useAllFlows As Boolean = False

    Public Sub New(ByVal id As Guid, ByVal SplitVL_Creditor As ctrlCreditor, ByVal Optional splitID_value As String = "")

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()


        ' Any value other than 1 keeps the per-user flow filtering done in
        ' UserCombo_SelectedValueChanged.
        If Session.Configuration.GetKeyValue("SPLIT_ALL_FLOWS") = 1 Then
            _useAllFlows = True
        End If

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        For Each user In Session.Users.Items
            UserCombo.Items.Add(user.DisplayName)
        Next


        If _useAllFlows Then
            Dim flows = Session.Flow.GetStepFlowProfiles(Enumerations.CollectionLoadOption.UseCache)
            For Each flow In flows
                FlowCombo.Items.Add(flow.Name)
            Next
        End If

        ' This may run before the fields below are assigned, because it only sets label and button
        ' texts.
        translate()


        Split_ID = id
        _SplitVL_Creditor = SplitVL_Creditor
        _splitID = splitID_value

        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    Private Sub flowByUser(name As String)
        Dim login = getLoginFromName(name)

        ' Only the first column of the first table is used, and blank entries are skipped. A
        ' result with no tables or rows leaves the list empty.
        Dim tables = Session.Flow.getFlowsByUser_V2(login).Tables
        If tables.Count > 0 Then
            If tables(0).Rows.Count > 0 Then
                For Each r As DataRow In tables(0).Rows
                    If Not r.ItemArray(0) = String.Empty Then
                        FlowCombo.Items.Add(r.ItemArray(0))
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub translate()
        FlowText.Text = Session.Translate.GetText("FLOW")
        SplitText.Text = "SplitID"
        AddBtn.Text = Session.Translate.GetText("ADD")
        CancelBtn.Text = Session.Translate.GetText("CANCEL")
    End Sub

    Private Sub CancelBtn_Click_1(sender As Object, e As EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    Private Sub AddBtn_Click(sender As Object, e As EventArgs) Handles AddBtn.Click

        Dim splitID As String = SplitTextBox.Text
        ' An unknown or empty display name gives an empty login, which counts as a missing value
        ' below.
        Dim userLogin As String = getLoginFromName(UserCombo.Text)
        Dim flowName As String = FlowCombo.Text

        'Warnings
        Dim l As New Dictionary(Of Label, String) From {
                {UserText, userLogin},
                {FlowText, flowName},
                {SplitText, splitID}
            }
        Dim WarningList As New List(Of String)
        If Not String.IsNullOrWhiteSpace(userLogin) AndAlso Not String.IsNullOrWhiteSpace(flowName) AndAlso Not String.IsNullOrWhiteSpace(splitID) Then
            ' If the box still holds the ID the caller passed in, the duplicate check is skipped.
            If SplitTextBox.Text = _splitID Then  'Don't check SplitID when replacing the SplitID
                Session.Users.createSplitRelation(_SplitVL_Creditor.Creditor.CreditorNumber, Session.Users.GetByLogin(userLogin).Id, splitID, Session.Flow.GetStepFlowprofileByName(flowName).Id, Split_ID)
                Me.Close()
                _SplitVL_Creditor.LoadSplits()
            Else
                ' Check for duplicate split_ID
                Dim SplitIDDup = Session.Users.checkSplitID(splitID, _SplitVL_Creditor.Creditor.CreditorNumber)

                ' The first cell of the checkSplitID result is read as a count. Only 0, meaning
                ' the ID is not yet used for this creditor, lets the relation be created.
                If SplitIDDup.Tables.Item(0).Rows.Item(0).ItemArray(0) = 0 Then
                    Session.Users.createSplitRelation(_SplitVL_Creditor.Creditor.CreditorNumber, Session.Users.GetByLogin(userLogin).Id, splitID, Session.Flow.GetStepFlowprofileByName(flowName).Id, Split_ID)
                    Me.Close()
                    _SplitVL_Creditor.LoadSplits()
                Else
                    MessageBox.Show(Session.Translate.GetText("SPLITID_Exists"), Session.Translate.GetText("ERRORS"))
                End If

            End If
        Else
            'incomplete relation warnings
            Dim count As Integer = 0
            Dim num As Integer = 0
            ' Each label is paired with its value, so the warning lists the captions of the blank
            ' fields in the order user, flow, split ID.
            For Each selection In l
                If String.IsNullOrWhiteSpace(selection.Value) Then
                    WarningList.Add(selection.Key.Text)
                    count += 1
                End If
                num += 1
            Next
            Using messageForm As New frmSplitRelationWarnings(WarningList)
                messageForm.ShowDialog()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Because this also handles FlowCombo.Click, clicking the flow box rebuilds its items from the
    ''' current user. In all-flows mode the list is left untouched.
    ''' </summary>
    Private Sub UserCombo_SelectedValueChanged(sender As Object, e As EventArgs) Handles UserCombo.SelectedValueChanged, FlowCombo.Click
        If Not _useAllFlows Then
            FlowCombo.Items.Clear()
            If Not UserCombo.Text = String.Empty Then
                flowByUser(UserCombo.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Scans the users in order and returns the login of the first one whose display name matches.
    ''' If no user matches, it returns an empty string.
    ''' </summary>
    Private Function getLoginFromName(name As String) As String
        getLoginFromName = ""

        For Each user In Session.Users.Items
            If user.DisplayName = name Then
                getLoginFromName = user.login
                Exit For
            End If
        Next

        Return getLoginFromName
    End Function

End Class
