''' <summary>
''' Shows one list column's name, translated caption and visibility checkbox, and turns clicks on
''' the up and down buttons into events that carry that column, so the owner can reorder its
''' columns. Assigning Field fills the labels and checkbox at once. The caption is looked up under
''' "kontering" using the column name and its own caption. Until Field is assigned, both events pass
''' Nothing.
''' </summary>
Public Class ctrlListFieldSetup

#Region "Public events"

    Public Event onVisibleIndexUp(ByVal field As Syveza.Entities.ListColumn)
    Public Event onVisibleIndexDown(ByVal field As Syveza.Entities.ListColumn)

#End Region

#Region "Object properties"

    Private _Field As Syveza.Entities.ListColumn
    Public Property Field() As Syveza.Entities.ListColumn
        Get
            GetFieldInfo()
            Return _Field
        End Get
        Set(ByVal value As Syveza.Entities.ListColumn)
            _Field = value
            SetFieldInfo()
        End Set
    End Property

#End Region

#Region "Private methods"

    Private Sub GetFieldInfo()

    End Sub

    Private Sub SetFieldInfo()
        lblFieldName.Text = _Field.ColumnName
        lblFieldCaption.Text = SharedSession.Session.Translate.GetColumnText("kontering", _Field.ColumnName, Field.Caption)
        chkVisible.Checked = _Field.Visible
    End Sub

#End Region

    Private Sub btnMoveUp_Click(sender As Object, e As System.EventArgs) Handles btnMoveUp.Click
        RaiseEvent onVisibleIndexUp(_Field)
    End Sub

    Private Sub btnMoveDown_Click(sender As Object, e As System.EventArgs) Handles btnMoveDown.Click
        RaiseEvent onVisibleIndexDown(_Field)
    End Sub


End Class
