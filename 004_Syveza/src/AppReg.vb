Imports Microsoft.Win32

Public Class AppReg
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Reads a string under HKCU\Software\Syveza BFOnline. Returns an empty string when the key or
  ''' value is missing or the read fails.
  ''' </summary>
  Public Shared Function GetValue(ByVal name As String) As String
    Try
      Dim rk As RegistryKey
      rk = Registry.CurrentUser.OpenSubKey("Software\Syveza BFOnline", True)
      Dim value As String = Convert.ToString(rk.GetValue(name))
      rk.Close()
      Return value

    Catch ex As Exception
      Return String.Empty
    End Try
  End Function

  Public Shared Sub SetValue(ByVal name As String, ByVal value As String)
    Try

      ' Creates the key if absent so the following open for writing finds it. Failures are
      ' swallowed, so a lost write is silent.
      Using ck As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Syveza BFOnline", RegistryKeyPermissionCheck.ReadWriteSubTree)
      End Using
      Dim rk As RegistryKey
      rk = Registry.CurrentUser.OpenSubKey("Software\Syveza BFOnline", True)
      rk.SetValue(name, value)
      rk.Close()

    Catch ex As Exception

    End Try
  End Sub

End Class
