Imports System.Reflection
Imports Xunit.Sdk

<Assembly: DisposeForms>


''' <summary>What the tests share: hosting a control on a shown form, and real mouse input.</summary>
Public Module TestUi

    ''' <summary>Places the control on a form, as the host does, and shows it.</summary>
    Public Function Show(Of T As Control)(ByVal control As T) As T
        Dim form As New Form With {.ClientSize = New Size(Math.Max(control.Width, 400), Math.Max(control.Height, 200))}
        form.Controls.Add(control)
        form.Show()
        Application.DoEvents()
        Return control
    End Function

    ''' <summary>Calls a control's protected On... handler, as the window system's message would.</summary>
    Public Sub Raise(ByVal target As Control, ByVal handler As String, ByVal e As EventArgs)
        target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>Pumps the UI thread until done is True or the seconds have passed; returns done.</summary>
    Public Function PumpUntil(ByVal done As Func(Of Boolean), ByVal seconds As Double) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do While Not done() AndAlso Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return done()
    End Function

    ''' <summary>A left click at a point of a control: mouse down, then up.</summary>
    Public Sub ClickAt(ByVal target As Control, ByVal p As Point, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Raise(target, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0))
        Raise(target, "OnMouseDown", New MouseEventArgs(button, 1, p.X, p.Y, 0))
        Raise(target, "OnMouseUp", New MouseEventArgs(button, 1, p.X, p.Y, 0))
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a ToolStrip item the way a user does (PerformClick does not raise ItemClicked under Mono).</summary>
    Public Sub ClickItem(ByVal item As ToolStripItem)
        Dim b As Rectangle = item.Bounds
        ClickAt(item.Owner, New Point(b.X + b.Width \ 2, b.Y + b.Height \ 2))
    End Sub

    ''' <summary>A Friend or Private field of the control, such as a designer's WithEvents item.</summary>
    Public Function Field(Of T)(ByVal owner As Object, ByVal name As String) As T
        Dim f As FieldInfo = owner.GetType().GetField("_" & name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        If f Is Nothing Then f = owner.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Return CType(f.GetValue(owner), T)
    End Function

End Module

''' <summary>
''' Disposes every form a test left open once it ends, so that no control is left to a finalizer
''' (Mono's finalizers dispose a ToolStrip's items after their images and throw).
''' </summary>
<AttributeUsage(AttributeTargets.Assembly Or AttributeTargets.Class Or AttributeTargets.Method)>
Public Class DisposeFormsAttribute
    Inherits BeforeAfterTestAttribute

    Public Overrides Sub After(ByVal methodUnderTest As MethodInfo)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Application.DoEvents()
    End Sub

End Class
