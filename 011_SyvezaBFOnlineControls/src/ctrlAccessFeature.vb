Imports System.ComponentModel

Public Class ctrlAccessFeature

    Public Event onLeaveFeature()

    Private _feature As Syveza.Entities.Feature = Nothing
    Private Enum EnumEditMode
        Group
        [Object]
    End Enum

    Private EditMode As EnumEditMode = EnumEditMode.Group

    ''' <summary>
    ''' Must run before any other member that uses the feature, since it stays Nothing until then.
    ''' Enabled only greys a box out; SetAccess can still tick a disabled box and GenerateAccess
    ''' still writes its state back.
    ''' </summary>
    Public Sub Initialize(Feature As Syveza.Entities.Feature)
        _feature = Feature
        Me.lblFeature.Text = _feature.Name

        Me.chkRead.Enabled = _feature.EnableRead
        Me.chkWrite.Enabled = _feature.EnableWrite
        Me.chkDelete.Enabled = _feature.EnableDelete
        Me.chkCreate.Enabled = _feature.EnableCreate
        Me.chkExecute.Enabled = _feature.EnableExecute

    End Sub

    Public Property ShowTopLine() As Boolean
        Get
            Return Me.Label1.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.Label1.Visible = value
        End Set
    End Property

    Public Property ShowBottomLine() As Boolean
        Get
            Return Me.lblBottom.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.lblBottom.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Generates and returns current feature with access flags updated
    ''' based on control flags.
    ''' </summary>
    Public ReadOnly Property Feature() As Syveza.Entities.Feature
        Get
            ' Reading this property first writes the current tick state into the held feature, so
            ' every read changes that object's access flags.
            GenerateAccess()
            Return _feature
        End Get
    End Property

    ''' <summary>
    ''' Sets the control flags based on the access flags of the feature
    ''' </summary>
    ''' <param name="F"></param>
    Public Sub SetAccess(ByVal F As Syveza.Entities.Feature)
        Me.chkCreate.Checked = F.Create
        Me.chkDelete.Checked = F.Delete
        Me.chkExecute.Checked = F.Execute
        Me.chkRead.Checked = F.Read
        Me.chkWrite.Checked = F.Write
    End Sub

    Public Sub SetAccess(ByVal F As Syveza.BFOnline.Library.DTO.PermissionGroupInfo)
        Me.chkCreate.Checked = F.Create
        Me.chkDelete.Checked = F.Delete
        Me.chkExecute.Checked = F.Execute
        Me.chkRead.Checked = F.Read
        Me.chkWrite.Checked = F.Write
    End Sub

    ''' <summary>
    ''' Populates feature object with group access flags for 
    ''' currently selected control feature.
    ''' </summary>
    ''' <param name="Group"></param>
    Public Sub ShowGroupAccess(ByVal Group As Syveza.Entities.Usergroup)
        EditMode = EnumEditMode.Group
        ' The group's access is loaded into the feature first, so SetAccess shows those flags
        ' rather than earlier ones.
        _feature.GetGroupAccess(Group)
        SetAccess(_feature)

    End Sub

    ''' <summary>
    ''' Populates feature object with per-object access flags for
    ''' currently selected control feature.
    ''' </summary>
    ''' <param name="Group"></param>
    ''' <param name="ObjectId"></param>
    Public Sub ShowObjectAccess(ByVal ObjectId As System.Guid,
                                ByVal Group As Syveza.Entities.Usergroup)
        EditMode = EnumEditMode.Object
        _feature.GetObjectAccess(ObjectId, Group)
        SetAccess(_feature)
    End Sub

    ''' <summary>
    ''' This overload leaves the held feature untouched; the ticks reach it only when Feature is
    ''' next read.
    ''' </summary>
    Public Sub ShowObjectAccess(ByVal perm As Syveza.BFOnline.Library.DTO.PermissionGroupInfo)
        EditMode = EnumEditMode.Object
        SetAccess(perm)
    End Sub

    ''' <summary>
    ''' Clears all flags of the control
    ''' </summary>
    Public Sub ClearAccess()
        ' Only the boxes are cleared; the held feature keeps its flags until Feature is read.
        Me.chkCreate.Checked = False
        Me.chkDelete.Checked = False
        Me.chkExecute.Checked = False
        Me.chkRead.Checked = False
        Me.chkWrite.Checked = False
    End Sub

    ''' <summary>
    ''' Populates access flags for the feature based
    ''' on current state of the control
    ''' </summary>
    Private Sub GenerateAccess()
        _feature.Create = Me.chkCreate.Checked
        _feature.Delete = Me.chkDelete.Checked
        _feature.Execute = Me.chkExecute.Checked
        _feature.Read = Me.chkRead.Checked
        _feature.Write = Me.chkWrite.Checked
    End Sub

    Private Sub ctrlAccessFeature_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        RaiseEvent onLeaveFeature()
    End Sub

End Class
