Namespace Entities
Public Class AccountingSelDimension

    Public Property Id As Guid = Guid.Empty
    ''' <summary>Kolona u tabeli CustomerOrder gde je vrednost FK tabele na koju se ovaj zapis odnosi. tj: UnitID</summary>
    Public Property ColumnName As String = String.Empty
    ''' <summary>SQL koji se koristi za listu iz koje se vrednost unosi</summary>
    Public Property LookupListSQL As String = String.Empty
    ''' <summary>Ime kolone koja se koristi kao parametar za SP p_GetDataVlaues_Int</summary>
    Public Property LookupListReturncolumnName As String = String.Empty
    ''' <summary>Naziv dimenzije koji se koristi na serverskim ekranima prilikom primene predefinisanih </summary>
    Public Property Caption As String = String.Empty

    Dim _session As Session
    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    ''' <summary>
    ''' Executes the LookupListSQL text as it stands, so the returned list depends entirely on the
    ''' query assigned.
    ''' </summary>
    Public Function Data() As DataSet
        Data = _session.Invoices.ExecuteSQL(LookupListSQL)
    End Function

    ''' <summary>
    ''' vraca listu elemenata selektovanih za dato grupno selektovanje
    ''' </summary>
    Public Function GetItemsByGroup(groupId As Guid) As DataSet
        ' Items are looked up by group together with this dimension's ColumnName.
        Dim params As List(Of QueryParameter) = New List(Of QueryParameter)
        params.Add(New QueryParameter("@groupid", DbType.Guid, groupId))
        params.Add(New QueryParameter("@dimension", DbType.String, ColumnName))
        Return _session.Invoices.ExecuteSp("p_Acounting_Selective_GetItemsByGroup", params)
    End Function

    ''' <summary>
    ''' upisuje vrednost u tabelu za grupisanje u povezanoj sa datom uloge i operatera
    ''' </summary>
    Public Sub SetCheck(groupId As Guid, item As String, value As Boolean)
        Dim params As List(Of QueryParameter) = New List(Of QueryParameter)
        params.Add(New QueryParameter("@groupId", DbType.Guid, groupId))
        params.Add(New QueryParameter("@dimension", DbType.String, ColumnName))
        params.Add(New QueryParameter("@item", DbType.String, item))
        Dim action As String = ""
        ' Both branches send the same three parameters. Only the procedure name decides whether
        ' the item is added or removed.
        If value = True Then
            action = "p_Acounting_Selective_SetCheck"
        Else
            action = "p_Acounting_Selective_DelCheck"
        End If
        _session.Invoices.ExecuteSp(action, params)
    End Sub

    ''' <summary>
    ''' brise sve zapise operatera i grupnog selektovanja u okviru date dimenzije
    ''' </summary>
    Public Sub RemoveAll(groupId As Guid)
        ' Passes ColumnName along with the group, so the procedure receives the dimension scope as
        ' well.
        Dim params As List(Of QueryParameter) = New List(Of QueryParameter)
        params.Add(New QueryParameter("@groupId", DbType.Guid, groupId))
        params.Add(New QueryParameter("@dimension", DbType.String, ColumnName))
        _session.Invoices.ExecuteSp("p_Acounting_Selective_DelCheckAll", params)
    End Sub

End Class

End Namespace
