''' <summary>
''' String values under HKEY_CURRENT_USER. The key is a path below it, such as RegKey.
''' </summary>
Module RegAccess7

    ''' <summary>
    ''' Returns "" when the key or the value is missing, which main reads as unset.
    ''' </summary>
    Public Function GetReg(ByVal key As String, ByVal name As String) As String
        Return CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\" & key, name, ""))
    End Function

    ''' <summary>
    ''' Creates the key when it is missing.
    ''' </summary>
    Public Sub SetReg(ByVal key As String, ByVal name As String, ByVal value As String)
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\" & key, name, value)
    End Sub

End Module
