' Keeps the current language's UI texts in memory and hands them out, and also wraps the stored
' procedures that edit languages, UI texts and column translations. Setting Language, or the first
' GetText call when no language is set, goes through LoadLanguage to ThreadLoadLanguage.
' LoadLanguage calls it directly on the caller's thread. It fills TranslationList from the API
' client, loads column translations into _ColumnTranslations, and then raises
' OnLanguageChangedByThread. _LastLoadLanguage stops a second load of the same key unless
' AllowReloadSameLanguage is True. GetText and GetColumnText only read the two caches.
Imports Syveza.BatchFlow4
Imports Syveza.BFOnline.Library.DTO

Public Class Translate
  Public Event onLanguageChanged()
  Public Event OnLanguageChangedByThread()
  ''' <summary>
  ''' An empty value means no language is selected; GetText takes that as the signal to load the
  ''' configured default.
  ''' </summary>
  Private _LanguageKey As String = String.Empty
  ''' <summary>
  ''' Maps upper-cased key names to their texts for the loaded language; it is cleared and refilled
  ''' on every real load.
  ''' </summary>
  Private TranslationList As Collection = New Collection()
  Private _NotTranslated As String = String.Empty
  Private _Languages As New List(Of Entities.Language)
  ''' <summary>
  ''' Column texts keyed by the upper-cased table name followed directly by the upper-cased column
  ''' name, for the current language.
  ''' </summary>
  Private _ColumnTranslations As New Collection()
  ''' <summary>
  ''' Key of the last load that was started; it is reset to empty when a load cannot run, so that a
  ''' later call for the same key is not skipped.
  ''' </summary>
  Private _LastLoadLanguage As String = String.Empty
  Private _AllowReloadSameLanguage As Boolean = False
  Private _session As Session

  Public Sub New(ByRef ses As Session)
    _session = ses
  End Sub

  ''' <summary>
  ''' Gets all translations as Dataset.
  ''' </summary>
  Public Function GetAllTranslations() As DataSet
    Return _session.Invoices.ExecuteSp("p_GetAllTranslations")
  End Function

  ''' <summary>
  ''' Reads the heading through SharedSession.Session.Translate, not through this instance. With
  ''' messages {"A","B"} the result is heading, blank line, "A", newline, "B", newline. A Nothing
  ''' list gives the heading and blank line only.
  ''' </summary>
  Public Function GetPasswordValidationText(ValidationMessages As List(Of String)) As String
    Dim s As String = SharedSession.Session.Translate.GetText("PWD_RULE1") + vbNewLine + vbNewLine

    If Not ValidationMessages Is Nothing Then
      For Each sMsg As String In ValidationMessages
        s += sMsg + vbNewLine
      Next
    End If

    Return s
  End Function

  ''' <summary>
  ''' Any status not listed returns an empty string rather than a placeholder.
  ''' </summary>
  Public Function TranslateEnumeration(value As ItemAccountingStatus) As String
    Select Case value
      Case ItemAccountingStatus.Equals : Return GetText("ItemAccountingStatus.Equals")
      Case ItemAccountingStatus.None : Return GetText("ItemAccountingStatus.None")
      Case ItemAccountingStatus.TooLittle : Return GetText("ItemAccountingStatus.TooLittle")
      Case ItemAccountingStatus.TooMuch : Return GetText("ItemAccountingStatus.TooMuch")
      Case Else : Return ""
    End Select
  End Function

  ''' <summary>
  ''' Translates a FlowStatus type enumeration.
  ''' </summary>
  ''' <param name="value">Enumeration value to translate.</param>
  Public Function TranslateEnumeration(value As FlowStatus) As String
    ' The "FLOW_" prefix matters: GetText returns "" for a missing FLOW_ key instead of the
    ' "_key_" placeholder, so an untranslated status shows blank.
    Return GetText("FLOW_" + value.ToString)
  End Function

  Public Function GetAllColumnTranslations() As DataSet
    Return _session.Invoices.ExecuteSp("p_GetAllColumnTranslations")
  End Function

  Public Sub ClearCache()
  End Sub


  Property AllowReloadSameLanguage() As Boolean
    Get
      Return _AllowReloadSameLanguage
    End Get
    Set(ByVal value As Boolean)
      _AllowReloadSameLanguage = value
    End Set
  End Property


  ''' <summary>
  ''' Passes an empty argument, so no "@@" substitution takes place.
  ''' </summary>
  Public Function GetText(ByVal KeyName As String) As String
    Try
      Return GetText(KeyName, String.Empty)
    Catch ex As Exception
      _session.Exceptions.Report("Translate.GetText(" + KeyName + "):" + ex.Message, ex)
      Return Nothing
    End Try
  End Function

  Public Sub SyncronizeLanguageKeys()
    _session.Invoices.ExecuteSp("p_Translate_Syncronize")
  End Sub

  ''' <summary>
  ''' Looks up the upper-cased key. It substitutes the argument first and converts "\n" markers
  ''' after that, so markers inside the argument also become line breaks. Example: stored "Saved
  ''' @@\nfiles" with Argument "3" gives "Saved 3", a newline, then "files". A missing key "Foo"
  ''' gives "_Foo_", and a missing "FLOW_X" gives "".
  ''' </summary>
  Public Function GetText(ByVal KeyName As String, ByVal Argument As String) As String
    Try
      If _LanguageKey.Equals(String.Empty) Then
        ' Language not selected, get the default one
        Dim LanguageKey As String = _session.Configuration.GetKeyValue("DefaultLanguage")
        ' Falls back to "DK" when the configuration has no DefaultLanguage value.
        If LanguageKey.Equals(String.Empty) Then LanguageKey = "DK"
        ' LoadLanguage sets _LanguageKey before loading. If the load then finds no server, the key
        ' stays set and this branch is not entered again, so lookups return placeholders until
        ' Language is set again.
        LoadLanguage(LanguageKey)
      End If
      ' Keys are stored upper-cased by the loaders, so the lookup ignores the caller's casing.
      If TranslationList.Contains(KeyName.ToUpper) Then
        If Argument.Equals(String.Empty) Then
          Return PrepareString(TranslationList(KeyName.ToUpper).ToString)
        Else
          Return PrepareString(ReplaceText(TranslationList(KeyName.ToUpper).ToString, Argument))
        End If
      Else
        If KeyName.StartsWith("FLOW_") Then
          Return ""
        Else
          Return "_" & KeyName & "_" ' Not translated
        End If
      End If
    Catch ex As Exception
      _session.Exceptions.Report("Translate.GetText(Key=" + KeyName + ", Argument=" + Argument + "):" + ex.Message, ex)
      Return "ERROR(" + KeyName + ")"
    End Try
  End Function

  Private Function PrepareString(ValueString As String) As String
    ' Turns the two-character sequence backslash-n into a real line break; the upper-case form is
    ' handled as well.
    ValueString = ValueString.Replace("\n", vbNewLine)
    ValueString = ValueString.Replace("\N", vbNewLine)
    Return ValueString
  End Function

  Private Function ReplaceText(ByVal s As String, ByVal Argument As String) As String
    Try
      ' Replaces every "@@" occurrence, not only the first.
      Return s.Replace("@@", Argument)
    Catch ex As Exception
      _session.Exceptions.Report("Translate.ReplaceText(s=" + s + ", Argument=" + Argument + "):" + ex.Message, ex)
      Return s
    End Try
  End Function

  ''' <summary>
  ''' The setter stores the key and then loads it. Setting the key that is already loaded only
  ''' writes a debug message, unless AllowReloadSameLanguage is True.
  ''' </summary>
  Public Property Language() As String
    Get
      Return _LanguageKey
    End Get
    Set(ByVal value As String)
      Try
        _LanguageKey = value
        LoadLanguage(value)
      Catch ex As Exception
        _session.Exceptions.Report("Translate.Language.Set(Value=" + value + "):" + ex.Message, ex)
      End Try
    End Set
  End Property

  ''' <summary>
  ''' Dataset-based loader that reads p_GetLanguage. Unlike ThreadLoadLanguage, it adds rows without
  ''' a duplicate check, and Collection.Add raises on a repeated key. That error lands in the catch
  ''' with KeyName holding the last key added before the failure.
  ''' </summary>
  Private Sub ThreadLoadLanguageOld()
    Dim Lg As String = _LanguageKey
    Dim KeyName As String = ""
    Try
      If Lg = "" Then Exit Sub
      If Lg = _LastLoadLanguage And _AllowReloadSameLanguage = False Then
        _session.Invoices.DebugMessage("Translate.LoadLanguage", "Already loaded " + Lg)
        _LanguageKey = _LastLoadLanguage
        Exit Sub
      Else
        _session.Invoices.DebugMessage("Translate.LoadLanguage", "Loading " + Lg)
        _LastLoadLanguage = Lg
      End If
      TranslationList.Clear()
      Dim Parameter(0) As SqlClient.SqlParameter
      Parameter(0) = New SqlClient.SqlParameter
      Parameter(0).DbType = DbType.String
      Parameter(0).ParameterName = "@LanguageKey"
      Parameter(0).Value = Lg
      Dim out As DataSet = _session.Invoices.ExecuteSp("p_GetLanguage", Parameter)
      If out.Tables(0).Rows.Count > 0 Then
        For Each DR As DataRow In out.Tables(0).Rows
          TranslationList.Add(DR("TEXT").ToString, DR("KEYNAME").ToString.ToUpper)
          ' KeyName is tracked only to name the last key added in the error report.
          KeyName = DR("KEYNAME").ToString.ToUpper
        Next
      Else
        ' Language does not exist, select the default one
        LoadLanguage(_session.Configuration.GetKeyValue("DefaultLanguage"))
      End If

      doLoadColumnTranslations()
      RaiseEvent OnLanguageChangedByThread()

    Catch ex As Exception
      _session.Exceptions.Report("Translate.Loadlanguage(" + Lg + "): for KeyName: " + KeyName + " " + ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Reads the key from _LanguageKey rather than from a parameter, so callers set that field first,
  ''' as LoadLanguage does.
  ''' </summary>
  Private Sub ThreadLoadLanguage()
    Dim Lg As String = _LanguageKey
    Dim KeyName As String = ""
    Try
      If Lg = "" Then
        ' Clearing the marker means the next non-empty key is always loaded, even if it was the
        ' one loaded before.
        _LastLoadLanguage = ""
        Exit Sub
      End If
      ' Example: setting Language to "EN" twice loads once; the second call only logs, unless
      ' AllowReloadSameLanguage is True.
      If Lg = _LastLoadLanguage And _AllowReloadSameLanguage = False Then
        _session.Invoices.DebugMessage("Translate.LoadLanguage", "Already loaded " + Lg)
        _LanguageKey = _LastLoadLanguage
        Exit Sub
      Else
        _session.Invoices.DebugMessage("Translate.LoadLanguage", "Loading " + Lg)
        ' Marked before the fetch. The no-server path resets it, but an exception later on leaves
        ' it set, so a retry of the same key is skipped unless reloading is allowed.
        _LastLoadLanguage = Lg
      End If

      ' Load language resources
      TranslationList.Clear()
      ' The old texts were already cleared above, so a failed fetch leaves the cache empty and
      ' GetText returns placeholders.
      Dim out As List(Of TranslationInfo) = _session.ApiClient.GetTranslationsByLanguage(Lg)

      ' Server is not connected so can't load a language. Exit routine.
      If out Is Nothing Then
        ' Clearing the marker lets the next call with the same key try the server again.
        _LastLoadLanguage = ""
        Exit Sub
      End If

      ' An empty list switches to the default language through a nested load, which raises the
      ' event itself; this call then goes on and raises it again. If the default is this same key,
      ' the nested call sees _LastLoadLanguage already equal to it and returns, so there is no
      ' endless recursion.
      If out.Count > 0 Then
        For Each translation As TranslationInfo In out
          ' If two keys differ only in case, the first one wins and later ones are ignored.
          If Not TranslationList.Contains(translation.KeyName.ToUpper) Then
            TranslationList.Add(translation.Text, translation.KeyName.ToUpper)
            KeyName = translation.KeyName.ToUpper
          End If
        Next
      Else
        ' Language does not exist, select the default one
        LoadLanguage(_session.Configuration.GetKeyValue("DefaultLanguage"))
      End If

      ' Load column translations.
      If Not SharedSession.Session.ApiClient.Token Is Nothing Then doLoadColumnTranslations() Else _ColumnTranslations.Clear()
      ' Column texts are fetched only when the shared session's API client holds a token; without
      ' one the column cache is emptied and GetColumnText falls back to defaults. Handlers
      ' therefore see both caches settled when this event is raised.
      RaiseEvent OnLanguageChangedByThread()

    Catch ex As Exception
      _session.Exceptions.Report("Translate.Loadlanguage(" + Lg + "): for KeyName: " + KeyName + " " + ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Raises onLanguageChanged only when called; no load in this class raises it.
  ''' </summary>
  Public Sub fireOnLanguagechanged()
    RaiseEvent onLanguageChanged()
  End Sub

  ''' <summary>
  ''' Stores the key first because ThreadLoadLanguage reads _LanguageKey instead of taking an
  ''' argument.
  ''' </summary>
  Private Sub LoadLanguage(ByVal LanguageKey As String)
    _LanguageKey = LanguageKey
    ThreadLoadLanguage()
  End Sub

  Private Sub LoadLanguage(ByVal objLanguage As Entities.Language)
    Try
      LoadLanguage(objLanguage.LanguageKey)
    Catch ex As Exception
      _session.Exceptions.Report("Translate.Loadlanguage():" + ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Fetches from the database only while the cached list is empty. An empty result or a Nothing
  ''' dataset leaves the list empty, so the next call queries again. An exception returns Nothing,
  ''' not a list.
  ''' </summary>
  Function Languages() As List(Of Entities.Language)
    Try
      If _Languages.Count > 0 Then
        Return _Languages
      End If
      Dim dst As DataSet = _session.Invoices.ExecuteSp("p_GetLanguages")
      If dst Is Nothing Then
        Return _Languages
      End If
      For Each dr As DataRow In dst.Tables(0).Rows
        _Languages.Add(New Entities.Language(dr("LanguageKey").ToString, dr("Name").ToString()))
      Next
      Return _Languages
    Catch ex As Exception
      _session.Exceptions.Report("Translate.Languages():" + ex.Message, ex)
      Return Nothing
    End Try
  End Function

  Function GetApplicationTranslationKeyNames() As DataSet
    Try
      Return _session.Invoices.ExecuteSp("p_GetApplicationTranslations")
    Catch ex As Exception
      _session.Exceptions.Report("Translate.GetApplicationTranslationKeyNames():" + ex.Message, ex)
      Return Nothing
    End Try
  End Function

  Function GetAppTranslation(ByVal Key As String) As DataSet
    Try
      Dim Parameter(0) As SqlClient.SqlParameter
      Parameter(0) = New SqlClient.SqlParameter
      Parameter(0).DbType = DbType.String
      Parameter(0).ParameterName = "@KeyName"
      Parameter(0).Value = Key
      Return _session.Invoices.ExecuteSp("p_GetAppTranslation", Parameter)
    Catch ex As Exception
      _session.Exceptions.Report("Translate.GetAppTranslation(Key=" + Key + "):" + ex.Message, ex)
      Return Nothing
    End Try
  End Function

  ''
  '' Saves a column translation
  ''
  Public Sub SaveColumnTranslation(ByVal Id As Guid, ByVal Text As String)
    ' Writes to the database only; _ColumnTranslations is not changed, so the new text shows only
    ' after the next language load.
    Dim Parameter(1) As SqlClient.SqlParameter
    Parameter(0) = New SqlClient.SqlParameter
    Parameter(0).DbType = DbType.Guid
    Parameter(0).ParameterName = "@Id"
    Parameter(0).Value = Id
    Parameter(1) = New SqlClient.SqlParameter
    Parameter(1).DbType = DbType.String
    Parameter(1).ParameterName = "@Text"
    Parameter(1).Value = Text
    _session.Invoices.ExecuteSp("p_SaveAppTranslation", Parameter)
  End Sub

  ''
  '' Saves a column translation
  ''
  Public Sub SaveColumnTranslation(ByVal Id As Guid, ByVal tablename As String, ByVal columnname As String, ByVal languagekey As String, ByVal Text As String)
    ' Sends all five values to the add-or-edit procedure. As with the other overload, the
    ' in-memory column cache is not updated.
    Dim Parameter(4) As SqlClient.SqlParameter
    Parameter(0) = New SqlClient.SqlParameter
    Parameter(0).DbType = DbType.Guid
    Parameter(0).ParameterName = "@Id"
    Parameter(0).Value = Id
    Parameter(1) = New SqlClient.SqlParameter
    Parameter(1).DbType = DbType.String
    Parameter(1).ParameterName = "@tablename"
    Parameter(1).Value = tablename
    Parameter(2) = New SqlClient.SqlParameter
    Parameter(2).DbType = DbType.String
    Parameter(2).ParameterName = "@columnname"
    Parameter(2).Value = columnname
    Parameter(3) = New SqlClient.SqlParameter
    Parameter(3).DbType = DbType.String
    Parameter(3).ParameterName = "@languagekey"
    Parameter(3).Value = languagekey
    Parameter(4) = New SqlClient.SqlParameter
    Parameter(4).DbType = DbType.String
    Parameter(4).ParameterName = "@text"
    Parameter(4).Value = Text
    _session.Invoices.ExecuteSp("p_AddEditColumnTranslation_V2", Parameter)
  End Sub


  ''
  '' Deletes a column translation
  ''
  Public Sub DeleteColumnTranslation(ByVal Id As Guid)
    ' Removes the row in the database only; the cached column text stays until the next language
    ' load.
    Dim Parameter(0) As SqlClient.SqlParameter
    Parameter(0) = New SqlClient.SqlParameter
    Parameter(0).DbType = DbType.Guid
    Parameter(0).ParameterName = "@Id"
    Parameter(0).Value = Id
    _session.Invoices.ExecuteSp("p_DeleteColumnTranslation", Parameter)
  End Sub

  ''' <summary>
  ''' The key is upper-cased for both the database and the cache, matching how the loaders store
  ''' keys.
  ''' </summary>
  Public Sub SaveAppTranslation(ByVal Lankey As String, Key As String, ByVal Text As String)
    Try
      Dim Parameter As New List(Of Entities.QueryParameter)
      Parameter.Add(New Entities.QueryParameter("@Lankey", DbType.String, Lankey))
      Parameter.Add(New Entities.QueryParameter("@key", DbType.String, Key.ToUpper))
      Parameter.Add(New Entities.QueryParameter("@Text", DbType.String, Text))
      _session.Invoices.ExecuteSp("p_SaveAppTranslationByKey_V2", Parameter)
      ' The cache is patched only when the edited language is the current one, compared without
      ' case, so "en" updates a loaded "EN". The remove comes first because Collection.Add raises
      ' on an existing key.
      If String.Equals(Lankey, _LanguageKey, StringComparison.OrdinalIgnoreCase) Then
        If TranslationList.Contains(Key.ToUpper) Then TranslationList.Remove(Key.ToUpper())
        TranslationList.Add(Text, Key.ToUpper())
      End If
    Catch ex As Exception
      _session.Exceptions.Report("Translate.SaveAppTranslation2(Text=" + Text + "):" + ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Saves by row Id; unlike the key-based overload, it leaves TranslationList untouched.
  ''' </summary>
  Public Sub SaveAppTranslation(ByVal Id As Guid, ByVal Text As String)
    Try
      Dim Parameter(1) As SqlClient.SqlParameter
      Parameter(0) = New SqlClient.SqlParameter
      Parameter(0).DbType = DbType.Guid
      Parameter(0).ParameterName = "@Id"
      Parameter(0).Value = Id
      Parameter(1) = New SqlClient.SqlParameter
      Parameter(1).DbType = DbType.String
      Parameter(1).ParameterName = "@Text"
      Parameter(1).Value = Text
      _session.Invoices.ExecuteSp("p_SaveAppTranslation_V2", Parameter)
    Catch ex As Exception
      _session.Exceptions.Report("Translate.SaveAppTranslation(Text=" + Text + "):" + ex.Message, ex)
    End Try
  End Sub

  Function GetAllLanguages() As DataSet
    Try
      Return _session.Invoices.ExecuteSp("p_GetAllLanguages")
    Catch ex As Exception
      _session.Exceptions.Report("Translate.GetAllLanguages():" + ex.Message, ex)
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' After saving, the cached language list is emptied and refetched right away through
  ''' Languages().
  ''' </summary>
  Public Sub SaveLanguage(ByVal Id As Guid, ByVal IsActive As Boolean, ByVal Name As String)
    Try
      Dim Parameter(2) As SqlClient.SqlParameter
      Parameter(0) = New SqlClient.SqlParameter
      Parameter(0).DbType = DbType.Guid
      Parameter(0).ParameterName = "@Id"
      Parameter(0).Value = Id
      Parameter(1) = New SqlClient.SqlParameter
      Parameter(1).DbType = DbType.Boolean
      Parameter(1).ParameterName = "@IsActive"
      Parameter(1).Value = IsActive
      Parameter(2) = New SqlClient.SqlParameter
      Parameter(2).DbType = DbType.String
      Parameter(2).ParameterName = "@Name"
      Parameter(2).Value = Name
      _session.Invoices.ExecuteSp("p_SaveLanguage", Parameter)

      ' Reload languages
      _Languages.Clear()
      Languages()

    Catch ex As Exception
      _session.Exceptions.Report("Translate.SaveLanguage(Name=" + Name + "):" + ex.Message, ex)
    End Try
  End Sub

  'Adds a Language
  Public Function AddLanguage(ByVal Key As String, ByVal Name As String) As Boolean
    Try
      Dim Parameter(1) As SqlClient.SqlParameter
      Parameter(0) = New SqlClient.SqlParameter
      Parameter(0).DbType = DbType.String
      Parameter(0).ParameterName = "@Key"
      Parameter(0).Value = Key
      Parameter(1) = New SqlClient.SqlParameter
      Parameter(1).DbType = DbType.String
      Parameter(1).ParameterName = "@Name"
      Parameter(1).Value = Name
      Dim res As DataSet = _session.Invoices.ExecuteSp("p_AddLanguage", Parameter)
      ' The cached list is cleared before the result is checked, so the next Languages() call
      ' refetches even when the add reports failure.
      _Languages.Clear()
      If res Is Nothing Then Return False
      ' Expects at least one row in the first table; an empty table raises, which is reported and
      ' yields False.
      Dim dr As DataRow = res.Tables(0).Rows(0)
      If dr("result").ToString = "1" Then
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      _session.Exceptions.Report("Translate.AdLanguage(Key=" + Key + ", Name=" + Name + "):" + ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Only the cached language list is cleared; the current language and its loaded texts are not
  ''' changed.
  ''' </summary>
  Public Sub DeleteLanguage(ByVal LanguageKey As String)
    Try
      Dim Param(0) As SqlClient.SqlParameter
      Param(0) = New SqlClient.SqlParameter
      Param(0).DbType = DbType.String
      Param(0).ParameterName = "@LanguageKey"
      Param(0).Value = LanguageKey
      _session.Invoices.ExecuteSp("p_DeleteLanguage", Param)
      _Languages.Clear()
    Catch ex As Exception
      _session.Exceptions.Report("Translate.DeleteLanguage(Key=" + LanguageKey + "):" + ex.Message, ex)
    End Try
  End Sub

  ' Gets a column translation for a table and it's column
  Public Function GetColumnText(ByVal ColumnsTranslatorProfile As String, ByVal ColumnName As String, ByVal DefaultValue As String) As String
    Try
      Dim sValueName As String = ColumnsTranslatorProfile.ToUpper + ColumnName.ToUpper
      If _ColumnTranslations.Contains(sValueName) Then
        Return _session.Invoices.ParseValues(_ColumnTranslations(sValueName).ToString)
      End If
      Return _session.Invoices.ParseValues(DefaultValue)
    Catch ex As Exception
      _session.Exceptions.Report("Translate.GetColumnText(Profile=" + ColumnsTranslatorProfile + ",ColName=" + ColumnName + ", DefaultValue=" + DefaultValue, ex)
      Return DefaultValue
    End Try
  End Function

  ''' <summary>
  ''' Loads for whatever _LanguageKey holds at call time. The cache is cleared first, so a Nothing
  ''' or table-less result leaves it empty. For duplicate table and column pairs, the first row
  ''' wins.
  ''' </summary>
  Private Sub doLoadColumnTranslations()
    Try
      _ColumnTranslations.Clear()
      Dim Parameter(0) As SqlClient.SqlParameter
      Parameter(0) = New SqlClient.SqlParameter
      Parameter(0).DbType = DbType.String
      Parameter(0).ParameterName = "@LanguageKey"
      Parameter(0).Value = _LanguageKey

      Dim out As DataSet = _session.Invoices.ExecuteSp("p_GetColumnTranslations", Parameter)
      If out Is Nothing OrElse out.Tables.Count = 0 Then Exit Sub
      For Each dr As DataRow In out.Tables(0).Rows
        Dim sValueName As String = dr("TableName").ToString.ToUpper + dr("ColumnName").ToString.ToUpper
        Dim sValue As String = dr("Text").ToString
        If Not _ColumnTranslations.Contains(sValueName) Then
          _ColumnTranslations.Add(sValue, sValueName)
        End If
      Next
    Catch ex As Exception
      _session.Exceptions.Report("Translate.doLoadColumnTranslations():" + ex.Message, ex)
    End Try
  End Sub
End Class
