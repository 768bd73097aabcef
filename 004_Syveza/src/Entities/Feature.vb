' Keeps a feature's definition and the security enablers it supports, saves it through
' p_feature_save, and reads what a user group may do with it. GetGroupAccess asks
' p_Access_Group_Feature_Get for the group's rights on the feature. GetObjectAccess asks
' p_Access_Object_Feature_Get for those rights on one object. Both fill the Read, Create, Execute,
' Delete and Write flags from the first row, while the Enable flags are what Save stores. Both
' lookups send Id as @FeatureId, so the feature must already have one.
Imports Syveza.Invoices.db
Imports System.ComponentModel
Imports System.Data.SqlClient

Namespace Entities
Public Class Feature : Inherits AccessProfile

    Private _Id As Guid = Guid.Empty
    Private _Key As String = String.Empty
    Private _Name As String = String.Empty
    ''' <summary>
    ''' A new feature is a USER feature that is disabled and enables no security operation until
    ''' these are set.
    ''' </summary>
    Private _Type As FeatureType = FeatureType.USER
    Private _EnableRead As Boolean = False
    Private _EnableWrite As Boolean = False
    Private _EnableDelete As Boolean = False
    Private _EnableCreate As Boolean = False
    Private _EnableExecute As Boolean = False
    Private _Enabled As Boolean = False

    Private _session As Session

    Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Overrides Function ToString() As String
        Return _Name
    End Function
    ''' <summary>
    ''' Category groups the property under that heading when the object is shown in a property grid.
    ''' </summary>
    <Category("General")>
    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(Value As Boolean)
            _Enabled = Value
        End Set
    End Property
    <Category("Security enabler")>
    Public Property EnableExecute() As Boolean
        Get
            Return _EnableExecute
        End Get
        Set(ByVal value As Boolean)
            _EnableExecute = value
        End Set
    End Property
    <Category("Security enabler")>
    Public Property EnableCreate() As Boolean
        Get
            Return _EnableCreate
        End Get
        Set(ByVal value As Boolean)
            _EnableCreate = value
        End Set
    End Property
    <Category("Security enabler")>
    Public Property EnableDelete() As Boolean
        Get
            Return _EnableDelete
        End Get
        Set(ByVal value As Boolean)
            _EnableDelete = value
        End Set
    End Property
    <Category("Security enabler")>
    Public Property EnableWrite() As Boolean
        Get
            Return _EnableWrite
        End Get
        Set(ByVal value As Boolean)
            _EnableWrite = value
        End Set
    End Property
    <Category("Security enabler")>
    Public Property EnableRead() As Boolean
        Get
            Return _EnableRead
        End Get
        Set(ByVal value As Boolean)
            _EnableRead = value
        End Set
    End Property
    <Category("General")>
    Public Property Id() As Guid
        Get
            Return _Id
        End Get
        Set(ByVal value As Guid)
            _Id = value
        End Set
    End Property
    <Category("General")>
    Public Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property
    <Category("General")>
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    <Category("General")>
    Public Property Type() As FeatureType
        Get
            Return _Type
        End Get
        Set(ByVal value As FeatureType)
            _Type = value
        End Set
    End Property
    ''' <summary>
    ''' Group must not be Nothing: the parameters are built before the Try, so a null group throws
    ''' to the caller instead of denying access.
    ''' </summary>
    Public Sub GetObjectAccess(ByVal ObjectId As Guid, ByVal Group As Usergroup)
        Dim params(2) As SqlParameter
        params(0) = New SqlParameter
        params(0).DbType = DbType.Guid
        params(0).ParameterName = "@ObjectId"
        params(0).Value = ObjectId
        params(1) = New SqlParameter
        params(1).DbType = DbType.Guid
        params(1).ParameterName = "@GroupId"
        params(1).Value = Group.Id
        params(2) = New SqlParameter
        params(2).DbType = DbType.Guid
        params(2).ParameterName = "@FeatureId"
        params(2).Value = _Id

        Try
            ' A result that is Nothing, has no tables or has no rows is treated the same as no
            ' rule found.
            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_Access_Object_Feature_Get", params)
            If Not ds Is Nothing Then
                If ds.Tables.Count > 0 Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        Dim row As DataRow = ds.Tables(0).Rows(0)

                        ' The columns convert implicitly to the flags; a DBNull value throws, and
                        ' the catch leads to the reset below even if some flags were already set.
                        Read = row("Read")
                        Create = row("Create")
                        Execute = row("Execute")
                        Delete = row("Delete")
                        Write = row("Write")

                        ' Leaving here skips the reset, so rights are granted only from a found
                        ' row.
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

        ' Reached when no row comes back or any step failed, so a missing rule or a database error
        ' denies every operation.
        Read = False
        Create = False
        Execute = False
        Delete = False
        Write = False
    End Sub
    ''' <summary>
    ''' Same lookup and deny-by-default rule as GetObjectAccess, but without an object, giving the
    ''' group's rights on the feature as a whole.
    ''' </summary>
    Public Sub GetGroupAccess(ByVal Group As Usergroup)
        Dim params(1) As SqlParameter
        params(0) = New SqlParameter
        params(0).DbType = DbType.Guid
        params(0).ParameterName = "@GroupId"
        params(0).Value = Group.Id
        params(1) = New SqlParameter
        params(1).DbType = DbType.Guid
        params(1).ParameterName = "@FeatureId"
        params(1).Value = _Id

        Try
            Dim ds As DataSet = _session.Invoices.ExecuteSp("p_Access_Group_Feature_Get", params)
            If Not ds Is Nothing Then
                If ds.Tables.Count > 0 Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        Dim row As DataRow = ds.Tables(0).Rows(0)

                        Read = row("Read")
                        Create = row("Create")
                        Execute = row("Execute")
                        Delete = row("Delete")
                        Write = row("Write")

                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

        Read = False
        Create = False
        Execute = False
        Delete = False
        Write = False
    End Sub
    Public Sub Save()
        Try
            ' A new Guid is assigned on the first save and kept, so later saves of this instance
            ' send the same @Id; the Guid stays even when the save fails.
            If _Id.Equals(Guid.Empty) Then _Id = System.Guid.NewGuid()

            Dim params(9) As SqlParameter

            params(0) = New SqlParameter
            params(0).DbType = DbType.Guid
            params(0).ParameterName = "@Id"
            params(0).Value = _Id

            params(1) = New SqlParameter
            params(1).DbType = DbType.String
            params(1).ParameterName = "@KeyValue"
            params(1).Value = _Key

            params(2) = New SqlParameter
            params(2).DbType = DbType.String
            params(2).ParameterName = "@Name"
            params(2).Value = _Name

            params(3) = New SqlParameter
            params(3).DbType = DbType.Int16
            params(3).ParameterName = "@FeatureType"
            ' The enum travels as its integer value declared as Int16, so its members must fit
            ' that range.
            params(3).Value = CInt(_Type)

            params(4) = New SqlParameter
            params(4).DbType = DbType.Boolean
            params(4).ParameterName = "@SecurityRead"
            params(4).Value = EnableRead

            params(5) = New SqlParameter
            params(5).DbType = DbType.Boolean
            params(5).ParameterName = "@SecurityWrite"
            params(5).Value = EnableWrite

            params(6) = New SqlParameter
            params(6).DbType = DbType.Boolean
            params(6).ParameterName = "@SecurityDelete"
            params(6).Value = EnableDelete

            params(7) = New SqlParameter
            params(7).DbType = DbType.Boolean
            params(7).ParameterName = "@SecurityExecute"
            params(7).Value = EnableExecute

            params(8) = New SqlParameter
            params(8).DbType = DbType.Boolean
            params(8).ParameterName = "@SecurityCreate"
            params(8).Value = EnableCreate

            params(9) = New SqlParameter
            params(9).DbType = DbType.Boolean
            params(9).ParameterName = "@Enabled"
            params(9).Value = Enabled

            ' Errors are reported and swallowed, so the caller gets no sign that nothing was
            ' stored.
            _session.Invoices.ExecuteSp("p_feature_save", params)
        Catch ex As Exception
            _session.Exceptions.Report("Feature.Save():" + ex.Message, ex)
        End Try
    End Sub
End Class
End Namespace
