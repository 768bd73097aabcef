' Part of the Invoices class that turns invoice field values into display text, raises a save
' check and caches the current row's values by column name. Format picks a conversion from the
' field's column type. It uses the session for translations and flow profiles, and a stored
' procedure for template names. Otherwise it falls back to the value's own text. Rebuild refreshes
' the cache from CurrentRow, so the cache is stale until Rebuild is called again after that row
' changes.
Imports System.IO
Imports System.ComponentModel
Imports Syveza.BFOnline.Library
Imports Syveza.BFOnline.Library.DTO
Imports Syveza.BFOnline.Interface
Imports Syveza.BFOnline.Library.Enumerations
Imports Syveza.BFOnline.Library.Entities
Partial Public Class Invoices

    Public Event EnsureEverythingIsSaved As EventHandler(Of EnsureEverythingIsSavedEventArgs)

    ''' <summary>
    ''' Value must not be Nothing, because Equals is called on it. DBNull, and any case without its
    ''' own conversion (including CREDITOR and CURRENCY), returns Value.ToString, which is empty for
    ''' DBNull.
    ''' </summary>
    Private Function Format(
        ByVal Field As Entities.InvoiceField,
        ByVal Value As Object
    ) As String

        If Field Is Nothing Then
            Throw New ArgumentNullException("Field", "4AA5DEBB0BBDC14E8ED404C1CCE50187")
        End If

        If Value.Equals(DBNull.Value) = False Then
            Select Case Field.ColumnType
                Case Enumerations.enumColumnType.BIT
                    Dim B As Boolean
                    ' Only "True" or "False" text parses, so a value such as "1" falls through and
                    ' is returned unchanged.
                    If Boolean.TryParse(Value.ToString, B) Then
                        If B Then
                            Return _session.Translate.GetText("YES")
                        Else
                            Return _session.Translate.GetText("NO")
                        End If
                    End If
                Case Enumerations.enumColumnType.CBOFLOW
                    ' New Guid throws FormatException on non-Guid text. An id that matches no
                    ' cached profile falls through to the Guid text.
                    Dim FlowId As Guid = New Guid(Value.ToString)
                    If FlowId <> Guid.Empty Then
                        For Each pf As Entities.StepflowProfile In _session.Flow.GetStepFlowProfiles(Enumerations.CollectionLoadOption.UseCache)
                            If pf.Id.Equals(FlowId) Then
                                Return pf.Name
                            End If
                        Next
                    Else
                        Return ""
                    End If
                Case Enumerations.enumColumnType.CBOTEMPL
                    ' Parsing sits outside the Try, so non-Guid text throws. The stored procedure
                    ' runs on every call, and any failure while reading its rows is swallowed,
                    ' which leaves the Guid text as the result.
                    Dim TemplateId As Guid = New Guid(Value.ToString)
                    If TemplateId <> Guid.Empty Then
                        Try
                            For Each rT As DataRow In ExecuteSp("p_Templates_Get", CType(Nothing, SqlClient.SqlParameter())).Tables(0).Rows
                                If New Guid(rT("Id").ToString).Equals(TemplateId) Then
                                    Return rT("Name").ToString
                                End If
                            Next
                        Catch
                        End Try
                    Else
                        Return ""
                    End If
                Case Enumerations.enumColumnType.DATO
                    Dim D As Date
                    If Date.TryParse(Value.ToString, D) Then
                        ' "d" is the current culture's short date pattern. Unparseable text is
                        ' returned unchanged.
                        Return D.ToString("d")
                    End If
                Case Enumerations.enumColumnType.MONEY
                    Dim M As Double
                    If Double.TryParse(Value.ToString, M) Then
                        ' "N" adds group separators and two decimals in the current culture; for
                        ' example, 1234.5 becomes 1,234.50 under en-US.
                        Return M.ToString("N")
                    End If
                Case Enumerations.enumColumnType.CREDITOR
                Case Enumerations.enumColumnType.CURRENCY
            End Select
        End If
        Return Value.ToString
    End Function

    Public Function OnEnsureEverythingIsSaved(
        ByVal Silent As Boolean
    ) As Boolean

        Dim ea As New EnsureEverythingIsSavedEventArgs(Silent)
        ' Handlers receive Silent and set Saved on the shared arguments. If several handlers are
        ' attached, the last one to write Saved decides the result.
        RaiseEvent EnsureEverythingIsSaved(Me, ea)
        Return ea.Saved

    End Function

    Private Sub Rebuild()
        ' Keys are upper-cased with the invariant culture, so lookups must use upper-case column
        ' names. Clearing first drops the columns of a previous row's table.
        Cache.Clear()
        For Each C As DataColumn In CurrentRow.Table.Columns
            Cache.Add(C.ColumnName.ToUpperInvariant, CurrentRow(C.ColumnName))
        Next
    End Sub

    Public Event onShowCustomListTemplateList As onShowCustomListTemplateListEventHandler
    Public Event onShowCustomListTemplateAdd As onShowCustomListTemplateAddEventHandler
    Public Event onCustomListProfileChanged As onCustomListProfileChangedEventHandler
    Public Event onRefreshDataList As onRefreshDataListEventHandler
    Public Event onChangeCustomListProfile As onChangeCustomListProfileEventHandler
    Public Event onApproveDocument As onApproveDocumentEventHandler
    Public Event OnDoTemplateExecute As OnDoTemplateExecuteEventHandler

    Public CurrentServer As Entities.Server

#Region "Properties"

    ''' <summary>
    ''' Gets or sets current server database reference
    ''' </summary>
    Private _CurrentDatabase As Entities.ServerDatabase

    ''' <summary>
    ''' Gets or sets currently written row (in new row mode)
    ''' </summary>
    Private _CurrentRow As DataRow

    ''' <summary>
    ''' Holds last loaded row
    ''' </summary>
    Private _LoadedRow As DataRow

    ''' <summary>
    ''' Gets or sets current tree menu (board) item
    ''' </summary>
    Private _CurrentTreeItem As Entities.TreeMenuItem

    ''' <summary>
    ''' Gets or sets current displaying file
    ''' </summary>
    Private _CurrentFile As Entities.Document

    ''' <summary>
    ''' Gets a collection of Items table updateabla columns
    ''' </summary>
    Private _ItemsUpdateableColumns As Collection

    Private _OIOColumnMappings As List(Of Entities.ColumnMapping)

    ''' <summary>
    ''' Gets or sets current custom list profile DTO object
    ''' </summary>
    Private _CurrentCustomListProfile As Syveza.BFOnline.Library.DTO.CustomList.Profile

#End Region

    ''' <summary>
    ''' Supplies the translations and cached step flow profiles that Format uses.
    ''' </summary>
    Private _session As Session

End Class
