Imports Microsoft.Win32

''' <summary>
''' Marks a registered class as an ActiveX control for the VB6 host, and removes that mark.
''' Called from each control's ComRegisterFunction and ComUnregisterFunction.
''' </summary>
Public Module ComRegistration

    ' OLEMISC_RECOMPOSEONRESIZE, CANTLINKINSIDE, INSIDEOUT, ACTIVATEWHENVISIBLE, SETCLIENTSITEFIRST
    Private Const MiscStatus As String = "131457"

    ''' <summary>
    ''' Builds the class key path under HKEY_CLASSES_ROOT from the type's GUID, in braces and upper
    ''' case.
    ''' </summary>
    Private Function ClassKeyName(ByVal t As Type) As String
        Return "CLSID\" & t.GUID.ToString("B").ToUpperInvariant()
    End Function

    ''' <summary>
    ''' CreateSubKey opens the class key if it already exists, so calling this again rewrites the
    ''' same values.
    ''' </summary>
    Public Sub RegisterControl(ByVal t As Type)
        Try
            Using k As RegistryKey = Registry.ClassesRoot.CreateSubKey(ClassKeyName(t))
                k.CreateSubKey("Control").Close()
                Using misc As RegistryKey = k.CreateSubKey("MiscStatus")
                    ' The default value is "0", and the flags go under subkey "1", the content
                    ' aspect.
                    misc.SetValue("", "0")
                    misc.CreateSubKey("1").SetValue("", MiscStatus)
                End Using
                ' Points the control at its assembly's type library GUID, taken from TypeLibGuid.
                k.CreateSubKey("TypeLib").SetValue("", TypeLibGuid(t.Assembly).ToString("B").ToUpperInvariant())
                Dim v As Version = t.Assembly.GetName().Version
                k.CreateSubKey("Version").SetValue("", v.Major & "." & v.Minor)
            End Using
        Catch ex As Exception
            ' Wraps any registry failure so the caller learns which type failed.
            Throw New ComRegistrationException("Could not register " & t.FullName & " as a control.", ex)
        End Try
    End Sub

    Public Sub UnregisterControl(ByVal t As Type)
        Try
            ' Opened writable because subkeys are deleted below; a missing class key leaves
            ' nothing to remove.
            Using k As RegistryKey = Registry.ClassesRoot.OpenSubKey(ClassKeyName(t), True)
                If k Is Nothing Then Return
                ' These are the four subkeys RegisterControl adds; passing False skips absent
                ' ones, so a partial registration is still removed.
                For Each name As String In New String() {"Control", "MiscStatus", "TypeLib", "Version"}
                    k.DeleteSubKeyTree(name, False)
                Next
            End Using
        Catch ex As Exception
            Throw New ComRegistrationException("Could not unregister " & t.FullName & ".", ex)
        End Try
    End Sub

    Private Function TypeLibGuid(ByVal a As Reflection.Assembly) As Guid
        Dim attrs As Object() = a.GetCustomAttributes(GetType(Runtime.InteropServices.GuidAttribute), False)
        If attrs.Length > 0 Then Return New Guid(DirectCast(attrs(0), Runtime.InteropServices.GuidAttribute).Value)
        ' Without a GuidAttribute the type library's GUID is derived from the assembly's name, as regasm does.
        Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
            ' MD5 yields exactly 16 bytes, the length the Guid byte-array constructor needs.
            Return New Guid(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(a.GetName().Name)))
        End Using
    End Function

End Module
