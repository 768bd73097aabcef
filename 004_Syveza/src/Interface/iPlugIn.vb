Namespace BFOnline
    ''' <summary>
    ''' A plugin that PlugIns loads from a DLL: RunPlugIns calls Code for objects whose runtime type
    ''' is InvokeAt; Shutdown is called when the plugins are cleared.
    ''' </summary>
    Public Interface iPlugIn
        ReadOnly Property InvokeAt As Type
        Sub Code(ByRef e As Object)
        Sub Shutdown()
    End Interface
End Namespace
