''' <summary>
''' Shows the rows of a database view, or of a stored procedure, that a menu item names, read only.
''' </summary>
Public Class ctrlReadonlyView
    Inherits UserControl

    Friend WithEvents dg As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .AllowUserToDeleteRows = False, .BackgroundColor = SystemColors.Window}

    Public Sub New()
        Controls.Add(dg)
    End Sub

    ''' <summary>
    ''' ViewOrSp is the view's or procedure's name as the menu item holds it; IsSp tells which.
    ''' </summary>
    Public Sub Initialize(ByVal ViewOrSp As String, ByVal IsSp As Boolean)
        Try
            Dim ds As DataSet
            If IsSp Then
                ds = Syveza.SharedSession.Session.Invoices.ExecuteSp(ViewOrSp)
            Else
                ds = Syveza.SharedSession.Session.Invoices.ExecuteSQL("select * from " & ViewOrSp)
            End If
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then dg.DataSource = ds.Tables(0) Else dg.DataSource = Nothing
        Catch ex As Exception
            dg.DataSource = Nothing
            Syveza.SharedSession.Session.Exceptions.Report("ctrlReadonlyView.Initialize(" & ViewOrSp & "):" & ex.Message, ex)
        End Try
    End Sub
End Class
