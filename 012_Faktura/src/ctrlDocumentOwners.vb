' Fills a grid with the owners of one flow item and translates the column headers. Initialize
' reloads only when the item id differs from the one last shown. ClearData empties the grid but
' keeps the remembered id, so a later Initialize with the same id leaves the grid empty.
Option Explicit On
Option Strict On

Imports Syveza.SharedSession

Public Class ctrlDocumentOwners

    ''' <summary>
    ''' Starts as Guid.Empty, so Initialize(Guid.Empty) never loads anything.
    ''' </summary>
    Private _regarding As Guid

    Public Sub New()

        ' Dette kallet er nødvendig av Windows Form-designer.
        InitializeComponent()

        ' Legg til eventuell initialiserings-kode etter InitializeComponent()-kallet.

    End Sub
    Public Sub Initialize(ByVal ItemId As System.Guid)
        Try
            If _regarding <> ItemId Then
                _regarding = ItemId

                dg.DataSource = Session.Flow.GetItemOwners(ItemId).Tables(0)
                If dg.DataSource Is Nothing Then Exit Sub
                ' Without a "created" column the headers stay untranslated.
                If Not dg.Columns.Contains("created") Then Exit Sub

                dg.Columns("created").HeaderText = Session.Translate.GetText("RECIEVED")
                dg.Columns("userlogin").HeaderText = Session.Translate.GetText("USERLOGIN")
                dg.Columns("age").HeaderText = Session.Translate.GetText("DAYS")
            End If
        Catch ex As Exception
            ' Failures are reported with the item id and not rethrown.
            Session.Exceptions.Report("ctrlDocumentOwners.Initialize(Id=" & ItemId.ToString & "):" & ex.Message, ex)
        End Try
    End Sub
    Public Sub ClearData()
        dg.DataSource = Nothing
    End Sub
End Class
