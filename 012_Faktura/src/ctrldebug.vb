' Collects the debug messages and timing reports raised by Session.Invoices. Initialize must run
' first: it builds the log table, binds it to the grid and attaches onMessage and AtomTimer to the
' session events, which RemoveHandlers detaches again. Messages are stored in the DataSet. Timings
' exist only as list view items, which TimerLog copies into a new DataSet.
Imports Syveza.SharedSession

Public Class ctrldebug

    Public ds As New DataSet("log")
    Private _Capture As Boolean = True

    Public Sub Initialize()
        makeds()
        dg.DataSource = ds.Tables(0)
        AddHandler Session.Invoices.onDebugMessage, New Syveza.Invoices.onDebugMessageEventHandler(AddressOf onMessage)
        AddHandler Session.Invoices.onAtomTimerElapsed, New Syveza.Invoices.onAtomTimerElapsedEventHandler(AddressOf AtomTimer)
    End Sub

    ''' <summary>
    ''' Rebuilds a typed table from the list view text on each read; CDbl parses the string
    ''' AtomTimer wrote, both using the current culture.
    ''' </summary>
    Public ReadOnly Property TimerLog As DataSet
        Get
            Dim ds As New DataSet("Timers")
            Dim dt As DataTable = ds.Tables.Add("Timer")
            dt.Columns.Add("Module", GetType(String))
            dt.Columns.Add("Function", GetType(String))
            dt.Columns.Add("Duration", GetType(Double))
            For Each lwi As ListViewItem In lwTimer.Items
                Dim dr As DataRow = dt.Rows.Add
                dr("Module") = lwi.Text
                dr("Function") = lwi.SubItems(1).Text
                dr("Duration") = CDbl(lwi.SubItems(2).Text)
            Next
            Return ds
        End Get
    End Property

    Private Sub onMessage(ByVal Modulename As String, ByVal Message As String)
        ' CaptureEvents gates only debug messages; timer entries are recorded regardless.
        If Not _Capture Then Exit Sub
        ' Fields are set by position, so this relies on the DateTime, Module, Message order made
        ' by makeds.
        Dim dr As DataRow = ds.Tables(0).Rows.Add
        dr(0) = Now
        dr(1) = Modulename
        dr(2) = Message

    End Sub

    Public Sub RemoveHandlers()
        ' New delegates for the same method and instance compare equal to the ones added in
        ' Initialize, so these calls detach them.
        RemoveHandler Session.Invoices.onDebugMessage, New Syveza.Invoices.onDebugMessageEventHandler(AddressOf onMessage)
        RemoveHandler Session.Invoices.onAtomTimerElapsed, New Syveza.Invoices.onAtomTimerElapsedEventHandler(AddressOf AtomTimer)
    End Sub

    Public Property CaptureEvents As Boolean
        Get
            Return _Capture
        End Get
        Set(ByVal value As Boolean)
            _Capture = value
        End Set
    End Property

    Public Sub ClearItems()
        ds.Tables(0).Rows.Clear()
        lwTimer.Items.Clear()
    End Sub

    Private Sub AtomTimer(ByVal ModName As String, ByVal func As String, ByVal Dur As Double)
        ' Inserting at index 0 keeps the newest timing at the top.
        Dim lwi As ListViewItem = lwTimer.Items.Insert(0, ModName)
        lwi.SubItems.Add(func)
        lwi.SubItems.Add(Dur.ToString)
    End Sub

    Private Sub makeds()
        ' The columns get no type, so each defaults to String and the timestamp is stored as text.
        ds.Tables.Add()
        ds.Tables(0).Columns.Add("DateTime")
        ds.Tables(0).Columns.Add("Module")
        ds.Tables(0).Columns.Add("Message")
    End Sub

End Class
