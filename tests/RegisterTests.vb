Imports System.IO
Imports Microsoft.Win32

''' <summary>012_register: its window driven as a user drives it; each message box is read and answered.</summary>
Public Class RegisterTests

    Private Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory

    Private Shared Function Window() As register.Form1
        Dim f As New register.Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Names the file, presses Register and returns the text of the message box that ends it, closing the box.</summary>
    Private Shared Function Register(ByVal file As String) As String
        Dim message As String = Nothing
        ' A message box is modal, so PerformClick does not return while it is open; the timer,
        ' started before the click, ticks every 100 ms to read and close it.
        Using f As register.Form1 = Window(), answer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler answer.Tick, Sub()
                                        ' Boxes are found by type name, and ToArray copies the
                                        ' list first because closing a box changes
                                        ' Application.OpenForms.
                                        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToArray()
                                            ' If several boxes appear, the text of the last one
                                            ' closed is the one returned; Nothing is returned if
                                            ' no box appears.
                                            message = TestUi.Field(Of String)(box, "msgbox_text")
                                            box.Close()
                                        Next
                                    End Sub
            TestUi.Field(Of TextBox)(f, "txtFilename").Text = file
            answer.Start()
            TestUi.Field(Of Button)(f, "btnRegister").PerformClick()
        End Using
        Return message
    End Function

    <Fact>
    Public Sub RegisterIsEnabledOnlyWhileTheTextNamesAnExistingFile()
        Using f As register.Form1 = Window()
            Dim button As Button = TestUi.Field(Of Button)(f, "btnRegister")
            ' With the text box still empty, the button starts disabled.
            Assert.False(button.Enabled)
            TestUi.Field(Of TextBox)(f, "txtFilename").Text = Path.Combine(Bin, "missing.dll")
            Assert.False(button.Enabled)
            TestUi.Field(Of TextBox)(f, "txtFilename").Text = Path.Combine(Bin, "InteropDVDToolbar.dll")
            Assert.True(button.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub RegisteringAControlDllWritesItsClassAndControlKeys()
        ' The class key is named by the class GUID, upper-cased and wrapped in braces.
        Dim clsid As String = "{" & InteropDVDToolbar.InteropDVDToolbar.ClassId.ToUpperInvariant() & "}"
        Try
            Assert.Equal("File registered successfully.", Register(Path.Combine(Bin, "InteropDVDToolbar.dll")))
            Using k As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID\" & clsid)
                Assert.Equal("InteropDVDToolbar.InteropDVDToolbar", k.OpenSubKey("InprocServer32").GetValue("Class"))
                ' CodeBase must hold the DLL's location as a file URI.
                Assert.Equal(New Uri(Path.Combine(Bin, "InteropDVDToolbar.dll")).AbsoluteUri, k.OpenSubKey("InprocServer32").GetValue("CodeBase"))
                Assert.Equal("131457", k.OpenSubKey("MiscStatus\1").GetValue(""))
            End Using
            ' The default value of the ProgID key's CLSID subkey must point back to the same class
            ' GUID.
            Assert.Equal(clsid, Registry.ClassesRoot.OpenSubKey("InteropDVDToolbar.InteropDVDToolbar\CLSID").GetValue(""))
        Finally
            ' ComRegistrationTests expects this class key to hold only what ComRegistration writes.
            Registry.ClassesRoot.DeleteSubKeyTree("CLSID\" & clsid, False)
        End Try
    End Sub

    <Fact>
    Public Sub AFileWithoutComClassesOrNotAnAssemblyIsReported()
        ' An assembly with no COM classes and a file that is not an assembly must give different
        ' messages.
        Assert.Equal("Failed to register file.", Register(Path.Combine(Bin, "xunit.abstractions.dll")))
        Dim notAssembly As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".dll")
        File.WriteAllText(notAssembly, "not an assembly")
        Assert.StartsWith("Error: couldn't load file.", Register(notAssembly))
    End Sub

End Class
