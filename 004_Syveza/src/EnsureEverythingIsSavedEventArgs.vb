' Event data through which handlers can veto a save. Saved starts True and stays False once any
' handler calls Deny. Silent is fixed at construction.
Imports System.ComponentModel

Public Class EnsureEverythingIsSavedEventArgs
  Inherits EventArgs
  Private _Saved As Boolean = True
  Private _Silent As Boolean
  Public Sub New(ByVal Silent As Boolean)
    MyBase.New()
    _Silent = Silent
  End Sub
  Public ReadOnly Property Silent As Boolean
    Get
      Silent = _Silent
    End Get
  End Property
  Public ReadOnly Property Saved As Boolean
    Get
      Return _Saved
    End Get
  End Property
  Public Sub Deny()
    _Saved = False
  End Sub
End Class
