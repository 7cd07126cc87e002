Imports Microsoft.Win32
''' <summary>
''' Reads and writes the values of HKEY_CURRENT_USER\keyname.
''' </summary>
Public Class operatereg
    ''' <summary>
    ''' This is the subkey path under HKEY_CURRENT_USER, and it must be set before any call.
    ''' </summary>
    Public keyname As String

    Public Function getreg(ByVal name As String) As Object
        ' OpenSubKey does not create the key, so reading from a missing key returns Nothing, just
        ' as a missing value does. exist counts both cases as absent.
        Dim rkey As RegistryKey = Registry.CurrentUser.OpenSubKey(keyname)
        If rkey Is Nothing Then
            Return Nothing
        End If
        getreg = rkey.GetValue(name)
        rkey.Close()
    End Function

    Public Sub writereg(ByVal name As String, ByVal value As Object)
        ' CreateSubKey opens the key or creates it, so the first write works on a clean profile.
        Dim rkey As RegistryKey = Registry.CurrentUser.CreateSubKey(keyname)
        rkey.SetValue(name, value)
        rkey.Close()
    End Sub

    Public Function exist(ByVal name As String) As Boolean
        Return Not getreg(name) Is Nothing
    End Function
End Class
