' Represents a user by combining a master DTO user (exposed as ee), a company-level DTO user, and
' local profile fields such as login, display name, approval limit, currency and next approver.
' The Session given to the constructor backs everything that needs data: groups, permissions, the
' next approver, exchange rate, recall profile item, settings and saving. Feature permissions come
' from a stored procedure keyed on the login, so Login must be set before GetFeatureAccess is
' called. Group joins and leaves are also written to an audit log, through the shared session's
' API client rather than the instance session.
Imports Syveza.BFOnline.Library.DTO
Imports System.Data.SqlClient
Imports System.Collections.ObjectModel
Imports Syveza.BFOnline.Library.ACL
Imports Syveza.Invoices.Helper
Imports Syveza.Invoices.Access

Namespace Entities
    Public Class User
    Implements ICloneable

        Private _masterUser As Syveza.BFOnline.Library.DTO.User
        Public Property ee As Syveza.BFOnline.Library.DTO.User
            Get
                Return _masterUser
            End Get
            Set(value As Syveza.BFOnline.Library.DTO.User)
                _masterUser = value
            End Set
        End Property

    ''' <summary>
    ''' These is a company level info. But sometimes there is access profile or
    ''' Recall profile information mostly. 
    ''' </summary>
    ''' <remarks></remarks>
    Private _companyUser As Syveza.BFOnline.Library.DTO.CompanyUser

    Property CompanyUser As Syveza.BFOnline.Library.DTO.CompanyUser
      Get
        return _companyUser
      End Get
      Set(value As Syveza.BFOnline.Library.DTO.CompanyUser)
        _companyUser = value
      End Set
    End Property
    Dim _Id As Guid = Guid.Empty
    Dim _Login As String = String.Empty
    Dim _NextApproveId As Guid = Guid.Empty
    Dim _DisplayName As String = String.Empty
    Dim _Enabled As Boolean = True
    Dim _MaxApprove As Integer = 0
    Dim _AccessLevel As Integer = 0
    Dim _LanguageKey As String = String.Empty
    Dim _Email As String = String.Empty
    Dim _CurrencyCode As String = String.Empty
    Dim _SecurityLoaded As Boolean = False
        ''' <summary>
        ''' No use selective account on invoice rows for this user.
        ''' Default to false;
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property NoUseSelectivAccounting As Boolean
            Get
                ' Any one group with NoSelectivAccounting set is enough to return True, and a user
                ' in no groups gets False. Groups() is called twice, once for the count and once
                ' for the loop, and each call asks the session again.
                If Me.Groups.Count > 0 Then
                    For Each Group As Usergroup In Groups()
                        If Group.NoSelectivAccounting Then
                            Return True
                        End If
                    Next
                    Return False
                Else
                    Return False
                End If
            End Get
        End Property

    ''' <summary>
    ''' Auto-property with no initial value, so it is Nothing until a caller assigns a list.
    ''' </summary>
    Property MustAccount As List(Of String)

    ''' <summary>
    ''' Maps a feature id to an AccessProfile. LoadSecurity fills it after clearing it, and
    ''' GetFeatureAccess reads it.
    ''' </summary>
    Dim _Security As New Hashtable
    Dim _UserSettings As UserSettings
    Dim _Phone As String = String.Empty
    Dim _Description As String = String.Empty
    Dim _ChangePassword As Boolean = False
    Dim _Ad As String = String.Empty

    Public Shadows Property Ad() As String
      Get
        Return _Ad
      End Get
      Set(ByVal value As String)
        _Ad = value
      End Set
    End Property

    Dim _session As Session

    ''' <summary>
    ''' Returns Readonly flag.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property isReadonly() As Boolean
      Get
        ' Reads the Execute flag of the session's READONLY permission. The answer comes from the
        ' session's access control and does not use this user's own _Security table.
        Return _session.AccessControl.Permissions.GetPermission("READONLY").Execute
      End Get
    End Property

    ''' <summary>
    ''' Recall Profile ID. User can select this profile when recalls a document.
    ''' A document recall reason is taken from this profile.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' This information is keeped on companyUser level.
    ''' Code need setter and getter.
    ''' </remarks>
    Dim _recallProfile As Guid = Guid.Empty
    Dim _replacementUserName As String = ""
    Public Shadows Property RecallProfile() As Guid
        Get
            RecallProfile = _recallProfile
        End Get
        Set(ByVal Value As Guid)
            _recallProfile = Value
        End Set
    End Property
    Public Shadows Property ReplacementUserName As String
        Get
            Return _replacementUserName
        End Get
        Set(value As String)
            _replacementUserName = value
        End Set
    End Property

        Dim _documentCount As Integer = 0
        Property DocumentCount As Integer
            Get
                Return _documentCount
            End Get
            Set(value As Integer)
                _documentCount = value
            End Set
        End Property

    Dim _userVendor As String = ""
    Public Shadows Property UserVendor() As String
        Get
            UserVendor = _userVendor
        End Get
        Set(ByVal Value As String)
            _userVendor = Value
        End Set
    End Property

    Dim _PleoOwner As String = ""

    Public Shadows Property PleoOwner As String
        Get
            PleoOwner = _PleoOwner
        End Get
        Set(ByVal Value As String)
            _PleoOwner = Value
        End Set
    End Property

    Dim _PleoFlowProfile As Guid = Guid.Empty
    Public Shadows Property PleoFlowProfile As Guid
        Get
        PleoFlowProfile = _PleoFlowProfile
        End Get
        Set(ByVal value As Guid)
            _PleoFlowProfile = value
        End Set
    End Property

        ''' <summary>
        ''' Auto-property kept apart from Id; nothing in this class keeps the two in step.
        ''' </summary>
        Public Shadows Property UserId As Guid

        ''' <summary>
        ''' Service users runs in Startflow and do automatic posts.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Dim _ServiceUser As Boolean
        Public Shadows Property ServiceUser() As Boolean
            Get
                ServiceUser = _ServiceUser
            End Get
            Set(ByVal Value As Boolean)
                _ServiceUser = Value
            End Set
        End Property

    Public Shadows Property ChangePassword() As Boolean
      Get
        Return _ChangePassword
      End Get
      Set(ByVal value As Boolean)
        _ChangePassword = value
      End Set

    End Property

    Public Shadows Property NextApproveId() As Guid
      Get
        Return _NextApproveId
      End Get
      Set(ByVal value As Guid)
        _NextApproveId = value
      End Set
    End Property
    Public Shadows ReadOnly Property NextApprove As User
      Get
        ' An empty id means no next approver is set, and Nothing is returned without asking the
        ' session.
        If _NextApproveId.Equals(Guid.Empty) Then
          Return Nothing
        Else
          ' Any exception from the lookup is caught and also yields Nothing, so Nothing covers
          ' both an unset approver and a failed lookup.
          Try
            ' _Session and _session name the same field, since Visual Basic identifiers ignore
            ' case.
            NextApprove = _Session.Users.GetById(_NextApproveId)
          Catch ex As Exception
            Return Nothing
          End Try
        End If
      End Get
    End Property
    Dim _NextApproveFlowId As Guid = Guid.Empty
    Public Shadows Property NextApproveFlowId As Guid
        Get
            Return _NextApproveFlowId
        End Get
        Set(value As Guid)
            _NextApproveFlowId = value
        End Set
    End Property
    Dim _EmployeeId As String = String.Empty
    Public Shadows Property EmployeeId() As String
      Get
        Return _EmployeeId
      End Get
      Set(ByVal value As String)
        _EmployeeId = value
      End Set
    End Property
    Public Overrides Function ToString() As String
      ' Shows the login, not DisplayName, wherever the user is turned into text.
      Return _Login
    End Function

    Public Shadows Sub Save()
      _session.Users.save(Me)
    End Sub

    Public Shadows Property UserSettings() As UserSettings
      Get
        ' Created on first read with this user's session and then kept. Assigning Nothing makes
        ' the next read create a fresh one.
        If _UserSettings Is Nothing Then
          _UserSettings = New UserSettings(_session)
        End If
        UserSettings = _UserSettings
      End Get
      Set(ByVal Value As UserSettings)
        _UserSettings = Value
      End Set
    End Property
    Public Shadows Sub JoinGroup(ByVal Name As String)
      ' The group is found by name through the session's access control. An unknown name raises
      ' ArgumentException, and nothing is changed or audited.
      Dim group As Usergroup = _session.AccessControl.Usergroups.GetGroup(Name)
      If group Is Nothing Then
        Throw New ArgumentException("Group does not exist")
      Else
        group.AddMember(Id)
        ' The audit runs only after AddMember returns, with Nothing as the old value and the group
        ' name as the new one. It goes through SharedSession rather than _session.
        SharedSession.Session.ApiClient.CreateAudit(AdminLogInfo.EventTypes.Create, AdminLogInfo.ActionTypes.Group, _
                                     Nothing, Name, String.Format("User: {0}", DisplayName), "Group", Nothing)
      End If
    End Sub
    Public Shadows Sub LeaveGroup(ByVal Name As String)
      Dim group As usergroup = _session.AccessControl.usergroups.getgroup(Name)
      If group Is Nothing Then
        Throw New ArgumentException("Group does not exist")
      Else
        group.RemoveMember(Id)
        ' Mirrors the join audit: the group name is the old value and Nothing the new one,
        ' recorded after RemoveMember returns.
        SharedSession.Session.ApiClient.CreateAudit(AdminLogInfo.EventTypes.Delete, AdminLogInfo.ActionTypes.Group, _
                                      Name, Nothing, String.Format("User: {0}", DisplayName), "Group", Nothing)
      End If
    End Sub

    Public Shadows Function MemberOfGroup(ByVal id As Guid) As Boolean
      ' Compares by group id, not name, over the groups the session reports for this user; no
      ' groups gives False.
      For Each group As usergroup In groups()
        If group.Id = id Then
          Return True
        End If
      Next
      Return False
    End Function

    Public Shadows Function Groups() As ReadOnlyCollection(Of Usergroup)
      ' Queried from the session on every call using _Id, so Id must be set first and the result
      ' reflects membership at that moment.
      Return _session.AccessControl.Usergroups.GetGroupsByMember(_Id)
    End Function

    Public Shadows Function GetFeatureAccess(ByVal FeatureId As Guid) As AccessProfile

      ' LoadSecurity runs whenever _SecurityLoaded is False, before the table is consulted.
      If Not _SecurityLoaded Then LoadSecurity()

      ' A feature with no entry gets a newly created AccessProfile with its default flags instead
      ' of Nothing, so callers always receive an object.
      If _Security.ContainsKey(FeatureId) Then
        Return _Security.Item(FeatureId)
      Else
        Return New AccessProfile
      End If

    End Function


    Public ReadOnly Property ExchangeRate() As ExchangeRate
      Get
        Return _session.ExchangeRate.GetByExchangeRateByCode(_CurrencyCode)
      End Get
    End Property

    Public ReadOnly Property RecallProfileItem() As TreeMenuItem
      Get
        ' ItemExists is checked first, so a recall profile with no matching tree item yields
        ' Nothing.
        If _session.TreeMenuItems.ItemExists(_recallProfile) Then
          Return _session.TreeMenuItems.Item(_recallProfile)
        Else
          Return Nothing
        End If
      End Get
    End Property

#Region " Properties "


    Public Shadows Property CurrencyCode() As String
      Get
        Return _CurrencyCode
      End Get
      Set(ByVal value As String)
        _CurrencyCode = value
      End Set
    End Property
    Public Shadows Property Phone() As String
      Get
        Return _Phone
      End Get
      Set(ByVal value As String)
        _Phone = value
      End Set
    End Property
    Public Shadows Property Description() As String
      Get
        Return _Description
      End Get
      Set(ByVal value As String)
        _Description = value
      End Set
    End Property

    Public Shadows Property Email() As String
      Get
        Return _Email
      End Get
      Set(ByVal value As String)
        _Email = value
     End Set
    End Property

    Public Shadows Property Id() As Guid
      Get
        Return _Id
      End Get
      Set(ByVal value As Guid)
        _Id = value
      End Set
    End Property

    Public Shadows Property LanguageKey() As String
      Get
        Return _LanguageKey
      End Get
      Set(ByVal value As String)
        _LanguageKey = value
      End Set
    End Property

    Public Shadows Property Enabled() As Boolean
      Get
        Return _Enabled
      End Get
      Set(ByVal value As Boolean)
        _Enabled = value
      End Set
    End Property
    Public Shadows Property DisplayName() As String
      Get
        Return _DisplayName
      End Get
      Set(ByVal value As String)
        _DisplayName = value
      End Set
    End Property
    Public Shadows Property login() As String
      Get
        Return _Login
      End Get
      Set(ByVal value As String)
        _Login = value
      End Set
    End Property
    Public Shadows Property MaxApprove() As Integer
      Get
        Return _MaxApprove
      End Get
      Set(ByVal value As Integer)
        _MaxApprove = value
      End Set
    End Property
#End Region
    Private Sub LoadSecurity()
      ' One-element array: params(0) is the only parameter and carries the login as a string.
      Dim params(0) As SqlParameter
      params(0) = New SqlParameter
      params(0).DbType = System.Data.DbType.String
      params(0).ParameterName = "@UserLogin"
      params(0).Value = _Login

      ' Cleared before the query, so a reload drops old entries, and a query returning Nothing
      ' leaves the table empty.
      _Security.Clear()
      Dim rs As DataSet = _session.Invoices.ExecuteSp("p_GetUserSecutity", params)
      If Not rs Is Nothing Then
        ' Only the first result table is read; each row becomes one AccessProfile keyed by its
        ' featureid.
        For Each r As DataRow In rs.Tables(0).Rows

          Dim permission As New AccessProfile()

          ' Each flag is True when its column holds a value above zero. For example, Read = 1 or 2
          ' gives True, while 0 or -1 gives False.
          If CType(r.Item("Read"), Integer) > 0 Then permission.Read = True Else permission.Read = False
          If CType(r.Item("Write"), Integer) > 0 Then permission.Write = True Else permission.Write = False
          If CType(r.Item("Delete"), Integer) > 0 Then permission.Delete = True Else permission.Delete = False
          If CType(r.Item("Execute"), Integer) > 0 Then permission.Execute = True Else permission.Execute = False
          If CType(r.Item("Create"), Integer) > 0 Then permission.Create = True Else permission.Create = False

          ' Hashtable.Add throws on a key already present, so the procedure must return at most
          ' one row per featureid.
          _Security.Add(CType(r.Item("featureid"), Guid), permission)

        Next
      End If

    End Sub

    ''' <summary>
    ''' MemberwiseClone copies fields shallowly. The clone shares the same _Security table,
    ''' _session, DTO objects, settings and MustAccount list with the original, while value fields
    ''' such as ids and flags are copied.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
      Return MemberwiseClone()
    End Function

    Public Sub New(ByRef ses As Session)
      _session = ses
    End Sub
  End Class
End Namespace
