Imports Syveza.BFOnline.Library

Namespace Entities

    ''' <summary>
    ''' Rendren genererer HTML indhold med grundlag i et rapportopsæt, indeholdende HTML
    ''' og et datasæt der kan udtrækkes fra SQL Databasen. I forbindelse med generering af rapporten
    ''' findes forskellige kommandoer som kan placeres i HTML koden. Kommandoerne omsluttes normalt af
    ''' paranteser "(" og ")". ved hjælp af komandoerne kan der eksempelvis udtrækkes vaærdier fra
    ''' bestemte data felter og indsætte disse på element-positioner i HTML koden. Vi kaldes denne
    ''' placering for et begrænsnings-felt, og der kan kun indsættes værdier på denne plads.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ReportRender
        ''' <summary>
        ''' Datasættet som renderen arbejder med
        ''' </summary>
        ''' <remarks></remarks>
        Private ds As New DataSet("Report")
        ''' <summary>
        ''' The report whose ReportData text is the template for this render. Only Render reads it.
        ''' </summary>
        Private _Report As Report = Nothing

        ''' <summary>
        ''' Outputtet, er det som renderen genererer og udsender
        ''' </summary>
        ''' <remarks></remarks>
        Private _Output As New System.Text.StringBuilder
        ''' <summary>
        ''' Working copy of the template. Each Render step rewrites it in place, and Output returns
        ''' it after the last step, so before Render it is an empty string.
        ''' </summary>
        Private _Profile As String = String.Empty
        ''' <summary>
        ''' Raw parameter string given to Render, in the form name=value,name=value, and read only
        ''' by RenderParameters.
        ''' </summary>
        Private _Parameters As String = String.Empty
        Private _session As Session

        Sub New(ByRef ses As Session)
            _session = ses
        End Sub

        Public Sub Render(ByVal Report As Report, ByVal Parameters As String)
            _Report = Report
            _Profile = _Report.ReportData
            _Parameters = Parameters

            RenderParameters()
            RenderStaticVars()
            RenderTranslations()
            MakeDataTables()
            RenderFields() ' Indsætter felter (@@field)
            RenderSubReports()
            RenderLoops()
        End Sub

        Private Sub RenderTranslations()
            Try
                Dim StartPos As Integer = 0

                ' Each pass resolves the first @@translate( still in the text. A command ends at
                ' the first quote followed by ")" after its start, so an argument must not contain
                ' that pair itself. Replace swaps every identical command at once, so two copies
                ' of @@translate("TOTAL") both get the text that Translate.GetText returns for
                ' TOTAL.
                Do While _Profile.Contains("@@translate(") = True
                    StartPos = _Profile.IndexOf("@@translate(", 0)
                    Dim EndPos As Integer = 0
                    Dim Cmd As ReportCommand = Nothing

                    ' The scan stops at Length - 2 so that Substring(i, 2) stays inside the
                    ' string.
                    For i As Integer = StartPos To _Profile.Length - 2
                        If _Profile.Substring(i, 2) = Chr(34) & ")" Then
                            EndPos = i + 2
                            Cmd = New ReportCommand(_Profile.Substring(StartPos, EndPos - StartPos))
                            _Profile = _Profile.Replace(Cmd.CommandText, _session.Translate.GetText(Cmd.Arguments(0)))
                            Exit For
                        End If
                    Next
                    ' If no closing quote and parenthesis is found, the command stays in the text
                    ' and the loop stops. Otherwise Contains would stay true and the loop would
                    ' never end.
                    If EndPos = 0 Then Exit Do
                Loop
            Catch ex As Exception
                Throw
            End Try
        End Sub

        Private Sub RenderParameters()
            ' A blank parameter string leaves every @@parm command untouched in the output.
            If _Parameters.Trim = "" Then Exit Sub

            ' [Parameters]
            ' <string>="<string"

            Dim s As String = ""
            Dim prm() As String
            Dim pdef() As String

            ' Pairs are split on commas and each pair on "=". Nothing is trimmed, so "a=1, b=2"
            ' gives the name " b" and @@parm("b") is not matched. A pair without "=" has no
            ' pdef(1) and raises IndexOutOfRangeException. A value containing "=" keeps only the
            ' part before that second "=".
            prm = _Parameters.Split(",")
            For Each s In prm
                pdef = s.Split("=")
                ' Example: the pair kunde=42 turns every @@parm("kunde") in the template into 42.
                _Profile = _Profile.Replace("@@parm(" & Chr(34) & pdef(0) & Chr(34) & ")", pdef(1))
            Next s
        End Sub

        Private Sub RenderSubReports()
            Try
                Dim StartPos As Integer = 0

                ' For @@report("key","params"), the key selects a report from the session's
                ' Reports collection and the second argument becomes that report's parameter
                ' string. The rendered result replaces every identical command.
                Do While _Profile.Contains("@@report(") = True
                    StartPos = _Profile.IndexOf("@@report(", 0)
                    Dim EndPos As Integer = 0
                    Dim Cmd As ReportCommand = Nothing

                    For i As Integer = StartPos To _Profile.Length - 2
                        If Not _Profile.Length < i + 1 Then
                            Dim e As String = _Profile.Substring(i, 2)
                            If _Profile.Substring(i, 2) = Chr(34) & ")" Then
                                EndPos = i + 2
                                Cmd = New ReportCommand(_Profile.Substring(StartPos, EndPos - StartPos))
                                _Profile = _Profile.Replace(Cmd.CommandText, GetSubReportOutput(Cmd))
                                Exit For
                            End If
                        Else
                            MsgBox("no more ")
                            Exit For
                        End If
                    Next
                    ' As in the other command loops, a command without a closing quote and
                    ' parenthesis stays in the text and stops the loop.
                    If EndPos = 0 Then Exit Do
                Loop
            Catch ex As Exception
                MsgBox("RenderSubReports():" & ex.Message, MsgBoxStyle.Exclamation)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Funktionen tager et rapport koncept, repræsenteret ved kommando inputtet
        ''' og returnerer det som indgået sammenlagget HTML resultat.
        ''' </summary>
        ''' <param name="Command"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetSubReportOutput(ByVal Command As ReportCommand) As String
            Try
                ' The first argument is the report key and the second is the parameter string
                ' handed to the sub-report.
                Dim rpt As Report = _session.Reports.Item(Command.Arguments(0))
                Return _session.Reports.Render(rpt, Command.Arguments(1))
            Catch e As Exception
                MsgBox("GetSubReportOutput(Command=" & Command.CommandName & ", CommandText=" & Command.CommandText & ")" & e.Message)
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Static commands take no arguments. Each Replace swaps every occurrence at once, whatever
        ''' its position in the template.
        ''' </summary>
        Private Sub RenderStaticVars()
            ' [Static]
            ' Behandles direkte, som de krav der tidligere blev opstillet err
            ' blevet imødekommet.

            _Profile = _Profile.Replace("@@crlf()", vbCrLf)
            _Profile = _Profile.Replace("@@tab()", vbTab)
            _Profile = _Profile.Replace("@@quote()", Chr(34))

            ' @@tab() and @@crlf() are replaced before the remove commands run. So @@removetab()
            ' also strips tabs inserted by @@tab(): "@@tab()x@@removetab()" ends as "x". The
            ' remove and trim commands act on the whole template wherever they are placed.
            If _Profile.Contains("@@removetab()") Then
                _Profile = _Profile.Replace(vbTab, "")
                _Profile = _Profile.Replace("@@removetab()", "")
            End If
            If _Profile.Contains("@@removecrlf()") Then
                _Profile = _Profile.Replace(vbCrLf, "")
                _Profile = _Profile.Replace("@@removecrlf()", "")
            End If
            ' The marker is removed first, and then leading and trailing whitespace of the whole
            ' template is cut.
            If _Profile.Contains("@@trim()") Then
                _Profile = _Profile.Replace("@@trim()", "")
                _Profile = _Profile.Trim()
            End If

            If _Profile.Contains("@@login()") Then _Profile = _Profile.Replace("@@login()", _session.Users.CurrentUser.UserLogin)
            If _Profile.Contains("@@user()") Then _Profile = _Profile.Replace("@@user()", _session.Users.CurrentUser.UserInfo.Name)
            If _Profile.Contains("@@serial()") Then _Profile = _Profile.Replace("@@serial()", _session.Invoices.CurrentDatabase.Serialnumber)

            ' Date and time use the current culture's short formats. @@year, @@month and @@day are
            ' not zero-padded, so March gives "3". @@weekday gives the English DayOfWeek name,
            ' such as "Monday".
            If _Profile.Contains("@@today()") Then _Profile = _Profile.Replace("@@today()", Now.ToShortDateString)
            If _Profile.Contains("@@year()") Then _Profile = _Profile.Replace("@@year()", Now.Year.ToString)
            If _Profile.Contains("@@month()") Then _Profile = _Profile.Replace("@@month()", Now.Month.ToString)
            If _Profile.Contains("@@day()") Then _Profile = _Profile.Replace("@@day()", Now.Day.ToString)
            If _Profile.Contains("@@weekday()") Then _Profile = _Profile.Replace("@@weekday()", Now.DayOfWeek.ToString)

            If _Profile.Contains("@@dbname()") Then _Profile = _Profile.Replace("@@dbname()", _session.Invoices.CurrentDatabase.Displayname)
            If _Profile.Contains("@@time()") Then _Profile = _Profile.Replace("@@time()", Now.ToShortTimeString)

            ' Machine name and Windows user name come from the process environment, not from the
            ' session.
            If _Profile.Contains("@@computername()") Then _Profile = _Profile.Replace("@@computername()", System.Environment.MachineName)
            If _Profile.Contains("@@windowsuser()") Then _Profile = _Profile.Replace("@@windowsuser()", System.Environment.UserName)
        End Sub

        Private Sub RenderLoops()
            Try
                Dim StartPos As Integer = 0

                ' This loop stops when a pass leaves _Profile unchanged, compared against the
                ' ProfileLoop snapshot. That covers a command with no closing quote and
                ' parenthesis, which would otherwise repeat forever.
                Do While _Profile.Contains("@@loop(") = True
                    Dim ProfileLoop As String = _Profile
                    StartPos = _Profile.IndexOf("@@loop(", 0)
                    Dim EndPos As Integer = 0
                    Dim Cmd As ReportCommand = Nothing

                    For i As Integer = StartPos To _Profile.Length - 2
                        If _Profile.Substring(i, 2) = Chr(34) & ")" Then
                            EndPos = i + 2
                            Cmd = New ReportCommand(_Profile.Substring(StartPos, EndPos - StartPos))
                            ' The replacement text is built row by row in GetLoopOutput, and all
                            ' identical @@loop commands share it.
                            _Profile = _Profile.Replace(Cmd.CommandText, GetLoopOutput(Cmd))
                            Exit For
                        End If
                    Next
                    If _Profile = ProfileLoop Then
                        Exit Sub
                    End If
                Loop
            Catch e As Exception
                ' Any failure, including a missing table in GetLoopOutput, is wrapped with the
                ' prefix "Loop error:" and keeps the original as the inner exception.
                Throw New Exception("Loop error:" & e.Message, e)
            End Try
        End Sub

        Private Function GetLoopOutput(ByVal Command As ReportCommand) As String
            Dim s As New Text.StringBuilder
            Dim Row As DataRow
            Dim sRowOutput As String

            Try
                ' Unlike GetDataValue, which writes a marker into the output, a missing table here
                ' throws.
                If ds.Tables.Count = 0 Then
                    Throw New Exception("No tables loaded")
                End If

                If ds.Tables.Contains(Command.Arguments(0)) = False Then
                    Throw New Exception("Table " & Command.Arguments(0) & " does not exists!")
                End If

                For Each Row In ds.Tables(Command.Arguments(0)).Rows
                    sRowOutput = Command.Arguments(1)
                    For Each col As DataColumn In Row.Table.Columns
                        ' Only the lower-cased column name is searched, so placeholders must be
                        ' written in lower case. DBNull values become empty text through ToString.
                        If sRowOutput.Contains("$(" & col.ColumnName.ToLower & ")") Then
                            sRowOutput = sRowOutput.Replace("$(" & col.ColumnName.ToLower & ")", Row.Item(col.ColumnName).ToString)
                        End If
                    Next
                    s.Append(sRowOutput)
                Next Row

                Return s.ToString
            Catch e As Exception
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Indsætter indhold af bestemte tabeller ved brug af kommandoen @@field("tabel","kolonne")
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub RenderFields()
            Try
                Dim StartPos As Integer = 0

                ' Each @@field("table","column") is replaced by that column's value in the first
                ' row of the table, as found by GetDataValue.
                Do While _Profile.Contains("@@field(") = True
                    StartPos = _Profile.IndexOf("@@field(", 0)
                    Dim EndPos As Integer = 0
                    Dim Cmd As ReportCommand = Nothing

                    For i As Integer = StartPos To _Profile.Length - 2
                        If _Profile.Substring(i, 2) = Chr(34) & ")" Then
                            EndPos = i + 2
                            Cmd = New ReportCommand(_Profile.Substring(StartPos, EndPos - StartPos))
                            _Profile = _Profile.Replace(Cmd.CommandText, GetDataValue(Cmd.Arguments(0), Cmd.Arguments(1)))
                            Exit For
                        End If
                    Next
                    ' A command without a closing quote and parenthesis stays in the text and ends
                    ' the loop.
                    If EndPos = 0 Then Exit Do
                Loop
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' A missing table, column or row writes the marker NoTable, NoColumn or NoRows into the
        ''' output instead of throwing. Only row 0 is ever read, and DBNull becomes an empty string.
        ''' </summary>
        Private Function GetDataValue(ByVal TableName As String, ByVal ColumnName As String) As String
            If ds.Tables.Contains(TableName) = False Then Return "NoTable"
            If ds.Tables(TableName).Columns.Contains(ColumnName) = False Then Return "NoColumn"
            If ds.Tables(TableName).Rows.Count = 0 Then Return "NoRows"

            Dim v As String = ""

            If ds.Tables(TableName).Rows(0).Item(ColumnName).Equals(DBNull.Value) Then
                Return ""
            Else
                Return ds.Tables(TableName).Rows(0).Item(ColumnName).ToString
            End If
        End Function

        Private Sub MakeDataTables()
            Try
                Dim StartPos As Integer = 0

                ' @@datatable("name","sql") runs the SQL through Invoices.ExecuteSQL, keeps the
                ' first result table under the given name, and removes the command so it produces
                ' no output.
                Do While _Profile.Contains("@@datatable(") = True
                    StartPos = _Profile.IndexOf("@@datatable", 0)
                    Dim EndPos As Integer = 0
                    Dim Cmd As ReportCommand = Nothing

                    For i As Integer = StartPos To _Profile.Length - 2
                        If _Profile.Substring(i, 2) = Chr(34) & ")" Then
                            EndPos = i + 2
                            Cmd = New ReportCommand(_Profile.Substring(StartPos, EndPos - StartPos))

                            ' Copy detaches the table from the DataSet that ExecuteSQL returned. A
                            ' DataTable that already belongs to one DataSet cannot be added to
                            ' another.
                            Dim tbl As DataTable = _session.Invoices.ExecuteSQL(Cmd.Arguments(1)).Tables(0).Copy
                            tbl.TableName = Cmd.Arguments(0)
                            ds.Tables.Add(tbl)

                            ' Remove cuts out only this occurrence at StartPos. An identical
                            ' second command therefore runs its query again and repeats the table
                            ' name, which makes Tables.Add throw.
                            _Profile = _Profile.Remove(StartPos, Cmd.CommandText.Length)
                            Exit For
                        End If
                    Next
                    If EndPos = 0 Then Exit Do
                Loop
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Returns the rendered text after Render has run, and an empty string before.
        ''' </summary>
        ReadOnly Property Output() As String
            Get
                Return _Profile
            End Get
        End Property

    End Class

End Namespace
