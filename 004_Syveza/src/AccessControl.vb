Imports System.Data.SqlClient

''' <summary>
''' Joins the access pieces of a session: the current user's feature permissions, the user groups,
''' and the security context, the tree item whose object permissions apply to what the user does now.
''' </summary>
Public Class AccessControl
    Private _session As Session
    Private _Permissions As Entities.Permissions
    Private _SecurityContext As Guid = Guid.Empty

    Public ReadOnly Usergroups As Entities.Usergroups

    ''' <summary>
    ''' How TreeItemSecurities reads board folder rules: under ALLOW a rule denies its folder, under
    ''' DENY only folders with a rule are open.
    ''' </summary>
    Public Property BoardAccessProfile As BoardAccessProfile = BoardAccessProfile.ALLOW

    Public Event onSecurityContextChanged()

    Public Sub New(ByRef ses As Session)
        _session = ses
        _Permissions = New Entities.Permissions(ses)
        Usergroups = New Entities.Usergroups(ses)
    End Sub

    Public ReadOnly Property Permissions As Entities.Permissions
        Get
            Return _Permissions
        End Get
    End Property

    Public Property SecurityContext As Guid
        Get
            Return _SecurityContext
        End Get
        Set(value As Guid)
            _SecurityContext = value
            RaiseEvent onSecurityContextChanged()
        End Set
    End Property

    ''' <summary>
    ''' The permission for FeatureKey on the current security context.
    ''' </summary>
    Public Function SecurityContextPermissions(ByVal FeatureKey As String) As Entities.Permission
        Return _Permissions.GetPermission(_SecurityContext, FeatureKey)
    End Function

    ''' <summary>
    ''' Drops cached permissions, groups and features; each reloads on its next use.
    ''' </summary>
    Public Sub ClearCache()
        _Permissions = New Entities.Permissions(_session)
        Usergroups.ClearCache()
        _session.Features.ClearCache()
    End Sub

    ''' <summary>
    ''' Stores the group's rights on the feature as a whole (read back by Feature.GetGroupAccess).
    ''' </summary>
    Public Sub SetFeatureGroupPermission(ByVal GroupId As Guid, ByVal Feature As Entities.Feature)
        SaveAccess("p_Access_Group_Feature_Set", Feature, New SqlParameter("@GroupId", SqlDbType.UniqueIdentifier) With {.Value = GroupId})
    End Sub

    ''' <summary>
    ''' Stores the group's rights on the feature for one object (read back by Feature.GetObjectAccess).
    ''' </summary>
    Public Sub SetFeatureObjectPermission(ByVal ObjectId As Guid, ByVal GroupId As Guid, ByVal Feature As Entities.Feature)
        SaveAccess("p_Access_Object_Feature_Set", Feature, New SqlParameter("@ObjectId", SqlDbType.UniqueIdentifier) With {.Value = ObjectId},
                   New SqlParameter("@GroupId", SqlDbType.UniqueIdentifier) With {.Value = GroupId})
    End Sub

    Private Sub SaveAccess(ByVal spName As String, ByVal Feature As Entities.Feature, ByVal ParamArray keys() As SqlParameter)
        Try
            Dim params As New List(Of SqlParameter)(keys)
            params.Add(New SqlParameter("@FeatureId", SqlDbType.UniqueIdentifier) With {.Value = Feature.Id})
            params.Add(New SqlParameter("@Read", SqlDbType.Bit) With {.Value = Feature.Read})
            params.Add(New SqlParameter("@Create", SqlDbType.Bit) With {.Value = Feature.Create})
            params.Add(New SqlParameter("@Execute", SqlDbType.Bit) With {.Value = Feature.Execute})
            params.Add(New SqlParameter("@Delete", SqlDbType.Bit) With {.Value = Feature.Delete})
            params.Add(New SqlParameter("@Write", SqlDbType.Bit) With {.Value = Feature.Write})
            _session.Invoices.ExecuteSp(spName, params.ToArray)
        Catch ex As Exception
            _session.Exceptions.Report("AccessControl." & spName & "(FeatureId = " & Feature.Id.ToString & "):" & ex.Message, ex)
        End Try
    End Sub
End Class
