' Lets the user pick a step flow profile from two tabs: all profiles, and that creditor's history
' profiles when a creditor name is given. Initialize must run first. It sets the tab captions,
' then loads both lists, and removes the history tab when the name is blank. A double-click in
' either list stores that profile and raises onSelectProfile. SelectedProfile returns the stored
' profile, or else the current selection on the active tab.
Imports Syveza.Entities
Imports Syveza.Enumerations

Public Class ctrlFlowChooser
    Private _Profile As StepflowProfile = Nothing
    Public Event onSelectProfile()

    Public Sub Initialize(ByVal CreditorName As String)

        ' Captions must be set before the tab at index 1 may be removed, since SetCaptions writes
        ' to index 1.
        Call Me.SetCaptions()

        Me.FlowAll.Initialize()
        Me.FlowAll.LoadList(Syveza.SharedSession.Session.Flow.GetStepFlowProfiles(CollectionLoadOption.LoadAndReturn))
        Me.FlowHistory.Initialize()

        ' A name of only spaces counts as blank, so the history tab is removed.
        If Not CreditorName.Trim = "" Then
            Me.FlowHistory.LoadList(Syveza.SharedSession.Session.Flow.GetCreditorHistoryFlowProfiles(CreditorName))
        Else
            Me.Mytab.TabPages.RemoveAt(1)
        End If

    End Sub

    Public ReadOnly Property SelectedProfile() As StepflowProfile
        Get
            ' A profile stored by a double-click takes priority over the tab selection, and
            ' nothing here clears it.
            If Me._Profile Is Nothing Then
                ' Any index other than 0 or 1 falls through and returns the still-empty stored
                ' profile.
                Select Case Me.Mytab.SelectedIndex
                    Case 0
                        Return Me.FlowAll.SelectedProfile
                    Case 1
                        Return Me.FlowHistory.SelectedProfile
                End Select
            End If
            Return Me._Profile
        End Get
    End Property

    Private Sub FlowAll_onDGDoubleClick() Handles FlowAll.onDGDoubleClick
        Me._Profile = Me.FlowAll.SelectedProfile
        RaiseEvent onSelectProfile()
    End Sub

    Private Sub FlowHistory_onDGDoubleClick() Handles FlowHistory.onDGDoubleClick
        Me._Profile = Me.FlowHistory.SelectedProfile
        RaiseEvent onSelectProfile()
    End Sub

    Private Sub SetCaptions()
        Me.Mytab.TabPages.Item(0).Text = Syveza.SharedSession.Session.Translate.GetText("ACTIVEFLOWS")
        Me.Mytab.TabPages.Item(1).Text = Syveza.SharedSession.Session.Translate.GetText("HISTORY")
    End Sub
End Class
