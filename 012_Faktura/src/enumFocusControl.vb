''' <summary>
''' Names four focus targets numbered 1 to 4, so the default 0 matches none.
''' </summary>
Public Enum enumFocusControl
  FolderControl = 1
  FieldsControl = 2
  DocumentControl = 3
  ListControl = 4
End Enum
