' Provides the current user's feature permissions, cached per Permissions instance. GetPermission
' loads the list through the p_GetUserPermissions stored procedure on first use, then searches it
' by object id and feature key. It returns either the match or a freshly built fallback. In both
' paths, the admin login gets full rights on enabled features other than READONLY. Permission adds
' a feature key and an object id to AccessProfile.
Imports System.Runtime.Remoting
Imports System.Data.SqlClient
Imports Syveza.BFOnline.Library.DTO

Namespace Entities
    Public Class Permission
        Inherits AccessProfile

        Dim _KeyValue As String = String.Empty
        ''' <summary>
        ''' Guid.Empty marks a permission that is not tied to one object; database rows with a null
        ''' ObjectId are loaded this way.
        ''' </summary>
        Dim _ObjectId As Guid = Guid.Empty

        Public Property KeyValue() As String
            Get
                Return _KeyValue
            End Get
            Set(ByVal value As String)
                _KeyValue = value
            End Set
        End Property

        Public Property ObjectId() As Guid
            Get
                Return _ObjectId
            End Get
            Set(ByVal value As Guid)
                _ObjectId = value
            End Set
        End Property
    End Class

    Public Class Permissions
        ''' <summary>
        ''' Nothing means not loaded yet or failed to load; an empty list means loaded with no rows.
        ''' </summary>
        Private _Permissions As List(Of Permission)
        Private _session As Session

        Public Sub New(ByRef session As Session)
            _session = session
        End Sub

        ''' <summary>
        ''' Looks up the feature-wide entry, the one stored with Guid.Empty as its object id.
        ''' </summary>
        Public Function GetPermission(ByVal FeatureKey As String) As Permission
            Return GetPermission(Guid.Empty, FeatureKey)
        End Function

        ''' <summary>
        ''' Permissions load on first use and again after a failed load. The key is compared regardless of case
        ''' and the ObjectId exactly; the first match wins.
        ''' </summary>
        Public Function GetPermission(ByVal ObjectId As Guid, ByVal FeatureKey As String) As Permission
            If _Permissions Is Nothing Then LoadPermissions()

            ' After a failed load the list is still Nothing, so the loop runs over an empty list
            ' and control falls through to the fallback below.
            For Each m In If(_Permissions, New List(Of Permission))
                Dim pm = m
                If pm.ObjectId.Equals(ObjectId) And pm.KeyValue.ToUpper.Equals(FeatureKey.ToUpper) Then
                    ' For the admin login on an enabled feature, every right is granted on the
                    ' cached object itself, so later callers see the raised rights too. The
                    ' "READONLY" check ignores case, and And evaluates IsEnabled even for
                    ' other users.
                    If _session.Users.CurrentUser.UserInfo.Login.ToLower = "admin" And _
                        _session.Features.IsEnabled(FeatureKey.ToUpper) And _
                        FeatureKey.ToUpper <> "READONLY" Then
                        pm.Read = True
                        pm.Create = True
                        pm.Execute = True
                        pm.Delete = True
                        pm.Write = True
                    End If
                    Return pm
                End If
            Next

            ' No stored entry matched. The fallback is built fresh on each call and never added to
            ' the cache, so changes made to it are not seen by later callers. Its rights keep
            ' their defaults unless the admin rule applies.
            Dim result As New Permission
            result.KeyValue = FeatureKey
            result.ObjectId = ObjectId

            If _session.Users.CurrentUser.UserInfo.Login.ToLower = "admin" And _
                 _session.Features.IsEnabled(FeatureKey.ToUpper) And _
                 FeatureKey.ToUpper <> "READONLY" Then
                result.Read = True
                result.Create = True
                result.Execute = True
                result.Delete = True
                result.Write = True
            End If
            Return result
        End Function

        ''' <summary>
        ''' Forces a fresh query for the current user, replacing the cached list and dropping any
        ''' rights raised on earlier cached objects.
        ''' </summary>
        Public Sub LoadPermissions()
            LoadPermissionsFromDatabase(_session.Users.CurrentUser)
        End Sub

        Private Sub LoadPermissionsFromDatabase(ByVal User As CompanyUser)
            Try
                If Not _Permissions Is Nothing Then
                    _Permissions.Clear()
                    _Permissions = Nothing
                End If
                ' The list exists before the query runs. After a failure it is reset to Nothing,
                ' so GetPermission reloads it on next use.
                _Permissions = New List(Of Permission)

                Dim parms(0) As SqlParameter
                parms(0) = New SqlParameter
                parms(0).DbType = DbType.Guid
                parms(0).ParameterName = "@UserId"
                parms(0).Value = User.Id

                Dim ds = _session.Invoices.ExecuteSp("p_GetUserPermissions", parms)
                ' A Nothing result leaves the empty list in place, so GetPermission will not retry
                ' until LoadPermissions is called.
                If Not ds Is Nothing Then
                    For Each dr As DataRow In ds.Tables(0).Rows
                        Dim Permission As New Permission

                        ' Each Security column is read as an integer and any positive value grants
                        ' that right, so 2 grants it. A value of 0 leaves Delete, Execute, Read
                        ' and Write untouched, while Create alone is set False explicitly.
                        If CInt(dr("SecurityCreate")) > 0 Then Permission.Create = True Else Permission.Create = False
                        If CInt(dr("SecurityDelete")) > 0 Then Permission.Delete = True
                        If CInt(dr("SecurityExecute")) > 0 Then Permission.Execute = True
                        If CInt(dr("SecurityRead")) > 0 Then Permission.Read = True
                        If CInt(dr("SecurityWrite")) > 0 Then Permission.Write = True

                        If CInt(dr("SecurityCreate")) > 0 Then Permission.Create = True
                        Permission.KeyValue = dr("KeyValue")
                        If dr("ObjectId").Equals(DBNull.Value) Then
                            Permission.ObjectId = Guid.Empty
                        Else
                            Permission.ObjectId = dr("ObjectId")
                        End If
                        _Permissions.Add(Permission)
                    Next
                End If
            Catch ex As Exception
                _session.Exceptions.Report("Permissions.LoadPermissionsFromDatabase():" + ex.Message, ex)
                _Permissions = Nothing
            End Try
        End Sub
    End Class
End Namespace
