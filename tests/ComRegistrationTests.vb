Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

''' <summary>The ComRegisterFunction and ComUnregisterFunction every control carries, found as regasm finds them.</summary>
Public Class ComRegistrationTests

    Private Shared Sub CallMarked(ByVal t As Type, ByVal attribute As Type)
        ' Single fails the test unless exactly one static method, public or not, carries the
        ' attribute, which is how regasm looks for it.
        Dim m As MethodInfo = t.GetMethods(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).Single(Function(x) x.IsDefined(attribute, False))
        ' The class's own Type is passed as the only argument.
        m.Invoke(Nothing, New Object() {t})
    End Sub

    <Fact>
    Public Sub RegisterAddsTheControlKeysAndUnregisterRemovesThem()
        Dim t As Type = GetType(InteropDVDToolbar.InteropDVDToolbar)
        ' The key name uses the class id in upper case inside braces under CLSID.
        Dim name As String = "CLSID\{" & InteropDVDToolbar.InteropDVDToolbar.ClassId.ToUpperInvariant() & "}"
        CallMarked(t, GetType(ComRegisterFunctionAttribute))
        Using k As RegistryKey = Registry.ClassesRoot.OpenSubKey(name)
            ' Sorted and lower-cased, the names must be exactly these four subkeys, whatever their
            ' case in the registry.
            Assert.Equal({"control", "miscstatus", "typelib", "version"}, k.GetSubKeyNames().Select(Function(s) s.ToLowerInvariant()).OrderBy(Function(s) s).ToArray())
            Assert.Equal("131457", k.OpenSubKey("MiscStatus\1").GetValue(""))
        End Using
        CallMarked(t, GetType(ComUnregisterFunctionAttribute))
        Using k As RegistryKey = Registry.ClassesRoot.OpenSubKey(name)
            ' Unregistering must leave the CLSID key itself with no subkeys.
            Assert.Empty(k.GetSubKeyNames())
        End Using
    End Sub

End Class
