Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

''' <summary>
''' Stand-in for System.Runtime.InteropServices.RegistrationServices, whose RegisterAssembly Mono
''' does not implement. Compiled into 012_register, where its root namespace puts it before the
''' framework's class. It does regasm's work through Microsoft.Win32.Registry: for each public,
''' COM-visible class with a public parameterless constructor it writes the class keys under
''' HKCR\CLSID\{GUID} and the ProgId keys, then calls the class's ComRegisterFunction.
''' </summary>
Public Class RegistrationServices

    ''' <summary>Registers every COM class of the assembly; False when it has none.</summary>
    Public Function RegisterAssembly(ByVal assembly As Assembly, ByVal flags As AssemblyRegistrationFlags) As Boolean
        Dim registered As Boolean = False
        For Each t As Type In assembly.GetExportedTypes()
            If t.IsClass AndAlso Not t.IsAbstract AndAlso Not t.IsGenericTypeDefinition AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing AndAlso IsComVisible(t) Then
                RegisterClass(t, flags)
                registered = True
            End If
        Next
        Return registered
    End Function

    Private Shared Function IsComVisible(ByVal t As Type) As Boolean
        Dim attrs As Object() = t.GetCustomAttributes(GetType(ComVisibleAttribute), False)
        If attrs.Length = 0 Then attrs = t.Assembly.GetCustomAttributes(GetType(ComVisibleAttribute), False)
        Return attrs.Length = 0 OrElse DirectCast(attrs(0), ComVisibleAttribute).Value
    End Function

    ''' <summary>The class's GuidAttribute; without one, a GUID derived from its name, as regasm derives one.</summary>
    Private Shared Function ClassGuid(ByVal t As Type) As Guid
        If t.GUID <> Guid.Empty Then Return t.GUID
        Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
            Return New Guid(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(t.AssemblyQualifiedName)))
        End Using
    End Function

    Private Shared Sub RegisterClass(ByVal t As Type, ByVal flags As AssemblyRegistrationFlags)
        Dim clsid As String = ClassGuid(t).ToString("B").ToUpperInvariant()
        Dim progId As String = Marshal.GenerateProgIdForType(t)
        Using k As RegistryKey = Registry.ClassesRoot.CreateSubKey("CLSID\" & clsid)
            k.SetValue("", t.FullName)
            Using server As RegistryKey = k.CreateSubKey("InprocServer32")
                server.SetValue("", "mscoree.dll")
                server.SetValue("ThreadingModel", "Both")
                server.SetValue("Class", t.FullName)
                server.SetValue("Assembly", t.Assembly.FullName)
                server.SetValue("RuntimeVersion", t.Assembly.ImageRuntimeVersion)
                If (flags And AssemblyRegistrationFlags.SetCodeBase) <> 0 Then server.SetValue("CodeBase", t.Assembly.CodeBase)
            End Using
            k.CreateSubKey("ProgId").SetValue("", progId)
        End Using
        Using k As RegistryKey = Registry.ClassesRoot.CreateSubKey(progId)
            k.SetValue("", t.FullName)
            k.CreateSubKey("CLSID").SetValue("", clsid)
        End Using
        For Each m As MethodInfo In t.GetMethods(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If m.IsDefined(GetType(ComRegisterFunctionAttribute), False) Then m.Invoke(Nothing, New Object() {t})
        Next
    End Sub

End Class
