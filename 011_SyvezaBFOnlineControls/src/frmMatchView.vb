' Shows a WebView2 browser pointed at a configured match interface URL and keeps the window's
' placement between runs. Load restores the saved bounds from settings when they land on a screen
' and otherwise falls back to defaults, and FormClosing writes them back. Initialize must be
' awaited after the form is created, because it builds the URL and navigates. Opening and closing
' the window are both reported to Session.Invoices.
Imports SharedSession
Imports Microsoft.Web.WebView2.Core

Public Class frmMatchView

    Private Sub frmMatchView_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Pairs with FireonOpenMatchWindow in Initialize, so Session.Invoices hears about the
        ' window's close as well as its open.
        Session.Invoices.FireOnCloseMatchWindow()
    End Sub


    Private Sub frmMatchView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' All four values at zero is treated as no placement saved yet.
            If My.Settings.MatchViewLastLocationX = 0 AndAlso My.Settings.MatchViewLastLocationY = 0 AndAlso
               My.Settings.MatchViewLastSizeWidth = 0 AndAlso My.Settings.MatchViewLastSizeHeight = 0 Then

                If Me.MdiParent Is Nothing Then
                    Me.Location = New Point(100, 100)
                    Me.Size = New Size(800, 600)
                Else
                    ' Inside an MDI parent, the window takes the parent's location and size.
                    Me.Location = Me.MdiParent.Location
                    Me.Size = Me.MdiParent.Size
                End If
            Else
                Dim lastLocation As New Point(My.Settings.MatchViewLastLocationX, My.Settings.MatchViewLastLocationY)
                Dim lastSize As New Size(My.Settings.MatchViewLastSizeWidth, My.Settings.MatchViewLastSizeHeight)

                Dim isOnScreen As Boolean = False
                For Each currentScreen As Screen In Screen.AllScreens
                    ' Only the top-left corner is tested. For example, a position of (3000, 200)
                    ' saved while a second monitor was attached lies in no working area once that
                    ' monitor is gone, so the defaults are used.
                    If currentScreen.WorkingArea.Contains(lastLocation) Then
                        isOnScreen = True
                        Exit For
                    End If
                Next currentScreen

                If isOnScreen Then
                    Me.Location = lastLocation
                    Me.Size = lastSize
                Else
                    If Me.MdiParent Is Nothing Then
                        Me.Location = New Point(100, 100)
                        Me.Size = New Size(800, 600)
                    Else
                        Me.Location = Me.MdiParent.Location
                        Me.Size = Me.MdiParent.Size
                    End If
                End If
            End If

            ' The maximized state is applied after the bounds, so restoring the window returns it
            ' to the saved normal size.
            If My.Settings.MatchViewIsMaximized Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            ' Any failure while reading settings falls back to the default 800x600 window at (100,
            ' 100), and WindowState is left unchanged.
            Me.Location = New Point(100, 100)
            Me.Size = New Size(800, 600)
        End Try
    End Sub

    Private Sub frmMatchView_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' When maximized, Location and Size hold the maximized bounds, so RestoreBounds is
        ' stored instead.
        Dim normalBounds As Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        My.Settings.MatchViewLastLocationX = normalBounds.X
        My.Settings.MatchViewLastLocationY = normalBounds.Y
        My.Settings.MatchViewLastSizeWidth = normalBounds.Width
        My.Settings.MatchViewLastSizeHeight = normalBounds.Height
        ' The maximized flag is stored on its own so that Load can maximize the window again over
        ' the saved normal bounds.
        My.Settings.MatchViewIsMaximized = Me.WindowState = FormWindowState.Maximized

        My.Settings.Save()
    End Sub

    Public Async Function Initialize(Optional target As String = Nothing) As Task
        ' The configured template holds {loginToken}, {serial} and {itemId} placeholders, which
        ' are filled in from the session.
        Dim url = Session.ApiClient.GetInvoiceConfigurationValueByKey("MATCH_INTERFACE_URL")
        url = url.Replace("{loginToken}", Session.ApiClient.LoginToken.access_token)
        url = url.Replace("{serial}", Session.Invoices.CurrentDatabase.Serialnumber)

        If Not String.IsNullOrEmpty(target) Then
            ' The "settings" target, matched in any letter case, is not tied to a row, so it gets
            ' an empty Guid. Every other target uses the current row, and both cases append the
            ' target.
            If String.Equals(target, "settings", StringComparison.OrdinalIgnoreCase) Then
                url = url.Replace("{itemId}", Guid.Empty.ToString())
            Else
                url = url.Replace("{itemId}", Session.Invoices.CurrentRowId.ToString())
            End If
            ' Joined with "&", which relies on the template already carrying a query string.
            url &= $"&target={target}"
        Else
            url = url.Replace("{itemId}", Session.Invoices.CurrentRowId.ToString())
        End If

        ' Source is set only after the core is ready, so navigation does not run against an
        ' uninitialized control.
        Await Me.webView.EnsureCoreWebView2Async
        Me.webView.Source = New Uri(url)

        Session.Invoices.FireonOpenMatchWindow()
        Me.Text = Session.Translate.GetText("MATCH")
    End Function

End Class
