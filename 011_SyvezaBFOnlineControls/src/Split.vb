' Lets a user link a creditor, a flow and a split ID to the user held by a ctrlUser control, then
' has that control reload its splits. The constructor fills both combos and remembers an optional
' starting split ID. Add requires all three inputs and looks up the creditor number and flow
' profile Id. It then calls createSplitRelation with the id given to the constructor. An unchanged
' starting split ID skips the uniqueness check.
Partial Public Class Split
    Dim Split_ID As Guid
    Private _SplitVL_User As ctrlUser = Nothing
    ''' <summary>
    ''' Split ID the form was opened with; AddBtn_Click compares the text box against it to decide
    ''' whether checkSplitID must run.
    ''' </summary>
    Private _splitID As String = ""
    ''' <summary>
    ''' Creates Split form for editing Creditor-User relationship in split entries.
    ''' </summary>
    ''' <param name="id">Split Id</param>
    ''' <param name="SplitVL_User">User object to store changes in</param>
    Public Sub New(ByVal id As Guid, ByVal SplitVL_User As ctrlUser, Optional ByVal splitID_value As String = "")
        ' Этот вызов является обязательным для конструктора форм Windows Forms.
        InitializeComponent()
        ' Выполните все инициализирующие действия после вызова InitializeComponent().
        Call translate()
        Split_ID = id
        _SplitVL_User = SplitVL_User

        For Each c As Entities.Creditor In SharedSession.Session.Creditors.splitCreditors()
            KreditorCombo.Items.Add(c.Name)
        Next

        ' The key value is converted to Double, so any text that parses to 1 lists every step flow
        ' profile; any other value lists only the flows returned for this user's login.
        If CType(SharedSession.Session.Configuration.GetKeyValue("SPLIT_ALL_FLOWS"), Double) = 1 Then
            For Each f As Entities.StepflowProfile In SharedSession.Session.Flow.GetStepFlowProfiles(Enumerations.CollectionLoadOption.ForceReload)
                FlowCombo.Items.Add(f.Name)
            Next
        Else
            ' Only the first column of the first table is used, and empty names are skipped; no
            ' table or no rows leaves the flow list empty.
            Dim tables = SharedSession.Session.Flow.getFlowsByUser_V2(SplitVL_User.getUser.login).Tables

            If tables.Count > 0 Then
                If tables(0).Rows.Count > 0 Then

                    For Each row As DataRow In tables(0).Rows
                        If Not row.ItemArray(0) = String.Empty Then
                            FlowCombo.Items.Add(row.ItemArray(0))
                        End If
                    Next
                End If
            End If

        End If

        _splitID = splitID_value

        StartPosition = FormStartPosition.CenterScreen
    End Sub
    ''' <summary>
    ''' Translates form elements
    ''' </summary>
    Private Sub translate()
        FlowText.Text = SharedSession.Session.Translate.GetText("FLOW")
        SplitText.Text = "SplitID"
        AddBtn.Text = SharedSession.Session.Translate.GetText("ADD")
        CancelBtn.Text = SharedSession.Session.Translate.GetText("CANCEL")
    End Sub


    Private Sub CancelBtn_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Close()
    End Sub

    Private Sub AddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBtn.Click
        Dim creditor As String = KreditorCombo.Text
        Dim flow As String = FlowCombo.Text
        Dim splitID As String = SplitTextBox.Text
        Dim componentsDictionary As Dictionary(Of Label, String) = New Dictionary(Of Label, String) From {
            {KreditorText, creditor},
            {FlowText, flow},
            {SplitText, splitID}
        }
        Dim warningsList As List(Of String) = New List(Of String)


        If Not String.IsNullOrWhiteSpace(creditor) AndAlso
           Not String.IsNullOrWhiteSpace(flow) AndAlso
           Not String.IsNullOrWhiteSpace(splitID) Then

            Dim creditorNumber As String = SharedSession.Session.Creditors.GetByName(creditor).CreditorNumber

            ' When the split ID equals the one passed to the constructor, the relation is saved
            ' without asking whether the ID is taken.
            If SplitTextBox.Text = _splitID Then
                SharedSession.Session.Users.createSplitRelation(creditorNumber, _SplitVL_User.getUser.Id, splitID, SharedSession.Session.Flow.GetStepFlowprofileByName(flow).Id, Split_ID)
                Me.Close()
                _SplitVL_User.LoadSplits()
            Else
                Dim splitData As DataSet = SharedSession.Session.Users.checkSplitID(splitID, creditorNumber)

                ' A value of 0 in the first cell of checkSplitID's result lets the relation be
                ' created; any other value shows the exists message and keeps the form open.
                If (splitData.Tables(0).Rows(0).ItemArray(0) = 0) Then

                    SharedSession.Session.Users.createSplitRelation(creditorNumber, _SplitVL_User.getUser.Id, splitID, SharedSession.Session.Flow.GetStepFlowprofileByName(flow).Id, Split_ID)
                    Me.Close()
                    _SplitVL_User.LoadSplits()

                Else
                    ' Split ID already exists
                    MessageBox.Show(SharedSession.Session.Translate.GetText("SPLITID_Exists"), SharedSession.Session.Translate.GetText("ERRORS"))
                End If


            End If


        Else
            Dim EmptyFieldCounter As Integer = 0
            Dim ElementsCounter As Integer = 0
            ' Example: with a creditor chosen but flow and split ID blank, the warnings list gets
            ' the captions of FlowText and SplitText, in that order.
            For Each pair As KeyValuePair(Of Label, String) In componentsDictionary

                If String.IsNullOrWhiteSpace(pair.Value) Then
                    warningsList.Add(pair.Key.Text)
                    EmptyFieldCounter += 1
                End If
                ElementsCounter += 1
            Next

            Dim frmWarnings As frmSplitRelationWarnings = New frmSplitRelationWarnings(warningsList)
            frmWarnings.ShowDialog()
        End If
    End Sub

End Class
