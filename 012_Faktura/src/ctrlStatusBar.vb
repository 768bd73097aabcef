' Status-bar control that shows the current user, database, customer and an optional date
' delimiter, with a context menu for FTP and SQL performance statistics and for a log file.
' Initialize must be called once the session is ready: it subscribes to invoice events and fills
' the labels. The statistics menu item switches a timer whose ticks redraw the statistics label.
' The log item either clears Session.Performance.Log or sets it to a file the user picks.
Imports System.Globalization
Imports System.Threading
Imports DatabaseType = Syveza.DatabaseType
Imports Syveza.Entities
Imports Syveza.Invoices
Imports Syveza.SharedSession

Public Class ctrlStatusBar
  Private _WorkerThread As Thread = Nothing
  Private _ShowBar As Boolean = False

#Region "Constructor & Destructor"
  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
  End Sub
#End Region

#Region "Menu Handling"
  ''' <summary>
  ''' Texts are set each time the menu opens so they follow the current translation. The log item
  ''' counts as checked whenever Log holds a path, and then its text shows that path.
  ''' </summary>
  Private Sub ContextMenuStrip_Main_Opening(ByVal Sender As System.Object, ByVal Argument As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_Main.Opening
    ToolStripMenuItem_Performance.Text = Session.Translate.GetText("SHOW_STATISTICS")
    ToolStripMenuItem_ResetPerformance.Text = Session.Translate.GetText("RESET_STATISTICS")
    ToolStripMenuItem_ResetPerformance.Visible = ToolStripMenuItem_Performance.Checked

    Dim WriteLog As String = Session.Performance.Log
    If (WriteLog.Length > 0) Then
      ToolStripMenuItem_WriteLog.Checked = True
      ToolStripMenuItem_WriteLog.Text = Session.Translate.GetText("WRITE_LOG") & ": " & WriteLog
    Else
      ToolStripMenuItem_WriteLog.Checked = False
      ToolStripMenuItem_WriteLog.Text = Session.Translate.GetText("WRITE_LOG")
    End If
  End Sub

  Private Sub Timer_Tick(ByVal Sender As Object, ByVal Argument As EventArgs) Handles Timer.Tick
    RefreshPerformance()
  End Sub

  ''' <summary>
  ''' Turning statistics on refreshes at once, so the label is not stale before the first timer
  ''' tick.
  ''' </summary>
  Private Sub ToolStripMenuItem_Performance_CheckedChanged(ByVal Sender As Object, ByVal Argument As EventArgs) Handles ToolStripMenuItem_Performance.CheckedChanged
    If (ToolStripMenuItem_Performance.Checked) Then RefreshPerformance()
    Timer.Enabled = ToolStripMenuItem_Performance.Checked
    ToolStripStatusLabel_Performance.Visible = ToolStripMenuItem_Performance.Checked
  End Sub

  Private Sub ToolStripMenuItem_ResetPerformance_Click(ByVal Sender As Object, ByVal Argument As EventArgs) Handles ToolStripMenuItem_ResetPerformance.Click
    Session.Performance.Reset()
  End Sub

  ''' <summary>
  ''' A checked item means a path is set, so clearing Log ends logging. Otherwise the user chooses a
  ''' file.
  ''' </summary>
  Private Sub ToolStripMenuItem_WriteLog_Click(ByVal Sender As Object, ByVal Argument As EventArgs) Handles ToolStripMenuItem_WriteLog.Click
    If (ToolStripMenuItem_WriteLog.Checked) Then
      Session.Performance.Log = ""
    Else
      Using SaveFileDialog As New SaveFileDialog()
        SaveFileDialog.DefaultExt = "log"
        ' The default name is a UTC timestamp with hyphens instead of colons, which keeps it valid
        ' as a file name and makes the names sort by time.
        SaveFileDialog.FileName = DateTimeOffset.UtcNow.ToString("yyyy-MM-dd-HH-mm-ss-fffffff") & ".log"
        SaveFileDialog.Filter = "Log|*.log"
        SaveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        SaveFileDialog.Title = Session.Translate.GetText("WRITE_LOG")
        ' Cancelling the dialog leaves Log unchanged.
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
          Session.Performance.Log = SaveFileDialog.FileName
        End If
      End Using
    End If
  End Sub

  ''' <summary>
  ''' Fills the translated STATISTICS_FORMAT_2 with eight values: counts, averages, worst times and
  ''' total durations in milliseconds, FTP before SQL in each pair. Exceptions are swallowed, so a
  ''' failing tick keeps the previous text.
  ''' </summary>
  Private Sub RefreshPerformance()
    Try
      If (Session.Invoices.CurrentServer Is Nothing) Then
        ToolStripStatusLabel_Performance.Text = "-"
      Else
        ToolStripStatusLabel_Performance.Text = String.Format(CultureInfo.CurrentCulture, Session.Translate.GetText("STATISTICS_FORMAT_2"),
          Session.Performance.FTP.Count, Session.Performance.SQL.Count,
          Session.Performance.FTP.Average.TotalMilliseconds, Session.Performance.SQL.Average.TotalMilliseconds,
          Session.Performance.FTP.Worst.TotalMilliseconds, Session.Performance.SQL.Worst.TotalMilliseconds,
          Session.Performance.FTP.Duration.TotalMilliseconds, Session.Performance.SQL.Duration.TotalMilliseconds)
      End If
    Catch
    End Try
  End Sub
#End Region
  Private Delegate Sub dlgAddControl(ByVal c As Control)
  Private Delegate Sub dlgShow(ByVal Show As Boolean)
  Public Sub Initialize()
    ' The handlers stay subscribed until the clear-all-cache event fires.
    AddHandler Session.Invoices.OnTreeMenuChanged, New OnTreeMenuChangedEventHandler(AddressOf MenuChanged)
    AddHandler Session.Invoices.onClearAllCache, AddressOf ClearCache
    Select Case Session.Configuration.DatabaseType
      Case DatabaseType.BatchFlow3, DatabaseType.SaldoSQLDatabase
        lblMenu.Visible = False
    End Select
    UpdateLabels()
  End Sub

  Private Sub ClearCache()
    ' A new delegate still removes the handler, because delegates compare equal by target and
    ' method.
    RemoveHandler Session.Invoices.OnTreeMenuChanged, New OnTreeMenuChangedEventHandler(AddressOf MenuChanged)
    RemoveHandler Session.Invoices.onClearAllCache, AddressOf ClearCache
  End Sub

  Private Sub MenuChanged(ByVal Item As TreeMenuItem)
  End Sub

  Private Sub UpdateLabels()
    lblusername.Text = Session.Users.CurrentUser.DisplayName
    lblDatabase.Text = Session.Invoices.CurrentDatabase.Displayname
    lblCustomerName.Text = Session.Invoices.CurrentDatabase.CustomerName ''Bruger kundedatabasens Customer-navn
    lblCustomerName.Visible = True

    ' The menu label is hidden when empty or for SaldoSQLDatabase, and is otherwise left as
    ' Initialize set it.
    If lblMenu.Text = "" Then
      lblMenu.Visible = False
    ElseIf Session.Configuration.DatabaseType = DatabaseType.SaldoSQLDatabase Then
      lblMenu.Visible = False
    End If

    'Timeslider op/ned         20-11-2009    start
    Dim FormattedFromDate As Date
    Dim FromDateString As String = Session.Configuration.DateDelimiterString
    FormattedFromDate = Session.MinInvoiceDate
    Dim IsVisible As Boolean = Session.Configuration.UseDateDelimiter

    ' A delimiter string of "0" keeps MinInvoiceDate. Any other value is parsed by CDate in the
    ' current culture and throws if it is not a date.
    If FromDateString <> "0" And IsVisible Then
      FormattedFromDate = CDate(FromDateString)
    End If

    showFromDate.Visible = IsVisible
    If (IsVisible) Then
      ' In the format, "/" becomes the culture's date separator.
      showFromDate.Text = Session.Translate.GetText("Date_Delimiter") & ": " & FormattedFromDate.ToString("dd/MM/yyyy")
      showFromDate.Alignment = ToolStripItemAlignment.Right
    End If
    'Timeslider op/ned         20-11-2009    slut
  End Sub

  Private Sub btnChangePwd_Click(sender As Object, e As EventArgs)
    ' Opens the dialog modally with this control as owner and disposes it after it closes.
    Using frm As New Syveza.BFOnline.Controls.frmChangePassword(False)
      frm.ShowDialog(Me)
    End Using
  End Sub

End Class
