Imports System.IO
Imports System.Reflection
Imports Syveza.BFOnline

''' <summary>
''' Plugins are grouped by their InvokeAt value. RunPlugIns calls, in load order, every plugin
''' registered for the runtime type of the passed object.
''' </summary>
Public Class PlugIns
    Private _TypesList As New Hashtable
    Private _session As Session

    Property PluginPath As String = String.Empty

    Public Sub New(ByRef ses As Session)
        _session = ses
    End Sub

    Public Sub RunPlugIns(ByRef e As Object)
        Dim plugList As List(Of iPlugIn)

        ' The key is e.GetType(), so a plugin registered for a base type of e does not match.
        If _TypesList.ContainsKey(e.GetType()) Then
            plugList = CType(_TypesList(e.GetType()), List(Of iPlugIn))
            For Each obj As iPlugIn In plugList
                obj.Code(e)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shuts down every plugin before the lists are dropped. An exception in one Shutdown skips
    ''' the rest and is only reported.
    ''' </summary>
    Public Sub Clear()
        Try
            For Each key As Object In _TypesList.Keys
                Dim plugList As List(Of iPlugIn)

                plugList = CType(_TypesList(key), List(Of iPlugIn))

                For Each obj As iPlugIn In plugList
                    obj.Shutdown()
                    obj = Nothing
                Next

                plugList.Clear()
            Next

            _TypesList.Clear()
            _TypesList = New Hashtable

        Catch ex As Exception
            _session.Exceptions.Report("Plugins.Clear():" & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each DLL in PluginPath is copied into a per-database folder under the user's app data
    ''' and loaded from that copy, so the assembly is locked there rather than in PluginPath.
    ''' </summary>
    Public Sub LoadPlugins()
        Try
            ' Lav en lokal plugin mappe
            Dim localPluginPath As String

            ' Separate plugin folder for each database in the same system
            localPluginPath = System.IO.Path.Combine(_session.Documents.LocalUserAppDataPath, "plugins\" & _session.Invoices.CurrentDatabase.Serialnumber & "\")
            ' The local folder is created even when PluginPath is missing; in that case
            ' loading ends right after.
            If Directory.Exists(localPluginPath) = False Then
                Directory.CreateDirectory(localPluginPath)
            End If

            If Directory.Exists(Me.PluginPath) = False Then Exit Sub

            Dim pFiles As String() = Directory.GetFiles(Me.PluginPath, "*.dll")

            ' Loop de filer, som er blevet fundet
            For Each pfile As String In pFiles
                ' Kopiér plugin filen til den lokale mappe
                Dim f As New FileInfo(pfile)
                Dim localfile As String = localPluginPath & f.Name

                ' The old copy is deleted first because File.Copy without overwrite fails on
                ' an existing target. If that copy is still loaded, it cannot be deleted and
                ' the already loaded copy is used again.
                If File.Exists(localfile) Then
                    Try
                        File.Delete(localfile)
                    Catch delIoEx As IOException
                    Catch delAccessEx As UnauthorizedAccessException
                    End Try
                End If

                If File.Exists(localfile) = False Then
                    File.Copy(pfile, localfile)
                End If

                ' Indlæs plugin-filen, som vi burde have lokalt af
                LoadPlugin(localfile)

            Next

        Catch ex As Exception
            _session.Exceptions.Report("Could not load plugins", ex)
        End Try
    End Sub

    Private Sub LoadPlugin(ByVal pluginfile As String)
        ' GetTypes throws when a type cannot be loaded, which ends the whole LoadPlugins loop.
        Dim pluginAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(pluginfile)
        Dim plugInType As Type

        For Each assemblyType As Type In pluginAssembly.GetTypes
            ' Er typen et Interface?
            plugInType = assemblyType.GetInterface("Syveza.BFOnline.iPlugIn")

            If plugInType Is Nothing = False Then
                Dim newPlugin As iPlugIn

                newPlugin = CType(pluginAssembly.CreateInstance(assemblyType.FullName), iPlugIn)
                AddPluginToList(newPlugin)
            End If
        Next
    End Sub

    Private Sub AddPluginToList(ByVal plugin As iPlugIn)
        Dim PlugInList As List(Of iPlugIn)

        ' The first plugin for an InvokeAt value creates its list.
        If _TypesList.ContainsKey(plugin.InvokeAt) = False Then
            _TypesList.Add(plugin.InvokeAt, New List(Of iPlugIn))
        End If

        PlugInList = CType(_TypesList(plugin.InvokeAt), List(Of iPlugIn))
        PlugInList.Add(plugin)
    End Sub
End Class
