' Edits the per-language texts of one translation key in a bound grid. Call EditKey first: it
' loads the data set that Save later walks. Save writes each row's id and TEXT back to the
' translation store.
Option Explicit On
Option Strict On

Imports Syveza.SharedSession

Public Class ctrlEditApplicationTranslation
    Private Lans As List(Of Syveza.Entities.Language)
    Private ds As DataSet = Nothing
    Public Sub New()

        ' Dette kallet er nødvendig av Windows Form-designer.
        InitializeComponent()

        ' Legg til eventuell initialiserings-kode etter InitializeComponent()-kallet.

    End Sub
    Public Sub initialize()
        Lans = Session.Translate.Languages()
    End Sub
    ''' <summary>
    ''' Relies on the table's column order: two hidden columns, then the read-only language, then
    ''' the editable translation.
    ''' </summary>
    Public Sub EditKey(ByVal Keyname As String)
        ds = Session.Translate.GetAppTranslation(Keyname)
        dg.DataSource = ds.Tables(0)
        dg.Columns(0).Visible = False
        dg.Columns(1).Visible = False
        dg.Columns(2).ReadOnly = True
        dg.Columns(2).HeaderText = Session.Translate.GetText("LANGUAGE")
        dg.Columns(3).HeaderText = Session.Translate.GetText("TRANSLATION")
        dg.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub
    Public Sub Save()
        ' Every row is saved, changed or not. Grid edits reach these rows through the binding, and
        ' a null TEXT is saved as an empty string.
        For Each dr As DataRow In ds.Tables(0).Rows
            Dim id As System.Guid = CType(dr("id"), System.Guid)
            Dim tekst As String = dr("TEXT").ToString
            Session.Translate.SaveAppTranslation(id, tekst)
        Next
    End Sub
End Class
