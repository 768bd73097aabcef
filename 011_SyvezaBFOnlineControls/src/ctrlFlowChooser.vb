' Lets the user pick a step-flow profile from one tab with all active flows and another with a
' creditor's history flows. Initialize must run first; without a creditor name the history tab is
' removed. Double-clicking a grid row stores that profile and raises onSelectProfile.
' SelectedProfile returns the stored profile if there is one, otherwise the current selection on
' the visible tab.
Imports Syveza.Entities

Public Class ctrlFlowChooser
#Region " Intern variabler "
    ''' <summary>
    ''' Set only by the double-click handlers and never cleared afterwards.
    ''' </summary>
    Private _Profile As StepflowProfile = Nothing
#End Region

#Region " Events "
    Public Event onSelectProfile()
#End Region

#Region " Initialize "
    Public Sub Initialize(ByVal CreditorName As String)
        ' Runs before the history tab may be removed, because SetCaptions writes to tab index 1.
        SetCaptions()
        FlowAll.Initialize()
        FlowAll.LoadList(Session.Flow.GetStepFlowProfiles(Enumerations.CollectionLoadOption.UseCache))

        FlowHistory.Initialize()
        ' CreditorName must not be Nothing, since Trim is called on it.
        If CreditorName.Trim <> "" Then
            FlowHistory.LoadList(Session.Flow.GetCreditorHistoryFlowProfiles(CreditorName))
        Else
            Me.Mytab.TabPages.RemoveAt(1)
        End If
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Get selected StepflowProfile.
    ''' </summary>
    Public ReadOnly Property SelectedProfile() As StepflowProfile
        Get
            ' A profile chosen by double-click takes precedence over whichever tab is currently
            ' selected.
            If _Profile Is Nothing Then
                Select Case Mytab.SelectedIndex
                    Case 0 : Return FlowAll.SelectedProfile
                    Case 1 : Return FlowHistory.SelectedProfile
                    Case Else
                        Return Nothing
                End Select
            Else
                Return _Profile
            End If
        End Get
    End Property
#End Region

#Region " Private procedures "
    Private Sub FlowAll_onDGDoubleClick() Handles FlowAll.onDGDoubleClick
        _Profile = FlowAll.SelectedProfile
        RaiseEvent onSelectProfile()
    End Sub

    Private Sub FlowHistory_onDGDoubleClick() Handles FlowHistory.onDGDoubleClick
        _Profile = FlowHistory.SelectedProfile
        RaiseEvent onSelectProfile()
    End Sub

    Private Sub SetCaptions()
        Mytab.TabPages.Item(0).Text = Session.Translate.GetText("ACTIVEFLOWS")
        Mytab.TabPages.Item(1).Text = Session.Translate.GetText("HISTORY")
    End Sub
#End Region

End Class
