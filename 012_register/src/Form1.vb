' Registers a chosen .NET assembly for COM from a Windows form. The filename text box holds the
' shared state. The browse button and a single dropped .dll fill it, and its change handler
' enables the register button only while that path exists. Both the button and a drop lead to
' RegisterDLL, which loads and registers the assembly and reports the outcome in a message box.
Imports System
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.IO

Public Class Form1


    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        ' The path is checked again at click time, since the file can vanish after the box last
        ' changed.
        If File.Exists(txtFilename.Text) Then
            RegisterDLL(txtFilename.Text)
        End If
    End Sub

    Private Sub RegisterDLL(ByVal filename As String)
        Dim myAssembly As Assembly = Nothing
        Dim success As Boolean = False

        'Load the assembly into an assembly object.
        Try
            myAssembly = Assembly.LoadFile(filename)
        Catch ex As Exception
            MsgBox("Error: couldn't load file. " + ex.Message, MsgBoxStyle.Critical)
            ' Returning here keeps Nothing from reaching registration.
            Return
        End Try

        'Instantiate the RegistrationServices class.
        Dim myRegistrationServices As New RegistrationServices
        ' SetCodeBase records the file's path in the registration, so COM can locate an assembly
        ' outside the global assembly cache.
        Try
            'Register the assembly.
            success = myRegistrationServices.RegisterAssembly(myAssembly, AssemblyRegistrationFlags.SetCodeBase)
        Catch ex As Exception
            MsgBox("Registration failed: " + ex.Message, MsgBoxStyle.Critical)
            Return
        End Try

        ' RegisterAssembly returns False when the assembly has no types it registered, which
        ' differs from the exception path above.
        If (success) Then
            MsgBox("File registered successfully.", MsgBoxStyle.Information)
        Else
            MsgBox("Failed to register file.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub txtFilename_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilename.TextChanged
        ' The button is turned off first, so an empty or missing path leaves it disabled.
        btnRegister.Enabled = False
        If File.Exists(txtFilename.Text) Then
            btnRegister.Enabled = True
        End If
    End Sub


    Private Sub btnLoadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadFile.Click
        Using dialog As New OpenFileDialog
            dialog.Filter = "DLL files|*.dll"
            dialog.FileName = "*.dll"
            If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtFilename.Text = dialog.FileName
            End If
        End Using
    End Sub

    Private Sub Form1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim files() As String
        Dim f As String

        files = e.Data.GetData(DataFormats.FileDrop)

        ' Only a single dropped file is handled, and dropping several does nothing.
        If files.Length = 1 Then
            f = files(0)
            ' The extension test ignores case, so "Lib.DLL" passes.
            If f.EndsWith(".dll", StringComparison.OrdinalIgnoreCase) Then
                ' Setting the text also runs the TextChanged handler, which updates the button.
                txtFilename.Text = f
                RegisterDLL(f)
            End If
        End If
    End Sub

    Private Sub Form1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            ' Without the Copy effect, the form would not raise DragDrop.
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

End Class
