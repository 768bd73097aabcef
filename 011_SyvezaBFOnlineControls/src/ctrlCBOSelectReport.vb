''' <summary>
''' Fills the combo with the session's reports, clearing old items, and gets or sets the chosen
''' report through the combo.
''' </summary>
Public Class ctrlCBOSelectReport
  Public Sub Initialize()
    cbo.Items.Clear()
    For Each Rep As Entities.Report In SharedSession.Session.Reports.Items()
      cbo.Items.Add(Rep)
    Next
  End Sub

  Public Property SelectedReport() As Entities.Report
    Get
      Return cbo.SelectedItem
    End Get
    Set(value As Entities.Report)
      cbo.SelectedItem = value
    End Set
  End Property
End Class
