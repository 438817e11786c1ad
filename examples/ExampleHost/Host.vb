Imports System.Linq.Expressions
Imports System.Reflection

''' <summary>
''' Example host: does a VB6 form's part for one control. It creates the control named by its
''' first argument (e.g. InteropDVDToolbar.InteropDVDToolbar), places it on a form, then makes
''' each call named after it, in order, as a VB6 form's code would:
'''   Name              calls the method, or prints the property
'''   Name=a,b          calls the method with a and b, or sets the property to b (index a)
''' Each event the control raises is printed with its arguments.
''' </summary>
Module Host

    Sub Main(ByVal args As String())
        ' With no control named, or none found, the process exits with code 2 before any form is
        ' made.
        If args.Length = 0 Then
            Console.WriteLine("usage: ExampleHost <Namespace.ControlClass> [Member[=arg,arg...]]...")
            Environment.Exit(2)
        End If
        Dim controlType As Type = FindType(args(0))
        If controlType Is Nothing Then
            Console.WriteLine("no control named " & args(0))
            Environment.Exit(2)
        End If
        ' The type needs a public parameterless constructor, and the cast throws
        ' InvalidCastException when the type is not a Control.
        Dim control As Control = CType(Activator.CreateInstance(controlType), Control)
        ' DeclaredOnly hooks only the events the control class declares itself, so inherited ones
        ' such as Click or Paint are not printed.
        For Each ev As EventInfo In controlType.GetEvents(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            ev.AddEventHandler(control, MakePrinter(ev))
        Next
        Dim form As New Form With {.Text = "Example host: " & controlType.Name, .ClientSize = New Size(Math.Max(control.Width, 300), Math.Max(control.Height, 100))}
        form.Controls.Add(control)
        ' The calls run once the form is first shown, so the control already sits on a visible
        ' form; a failing call is printed and the later ones still run.
        AddHandler form.Shown, Sub()
                                   For Each a As String In args.Skip(1)
                                       Try
                                           CallMember(control, a)
                                       Catch ex As Exception
                                           Console.WriteLine(a & " failed: " & If(ex.InnerException, ex).Message)
                                       End Try
                                   Next
                               End Sub
        Application.Run(form)
    End Sub

    Private Function FindType(ByVal name As String) As Type
        ' Only Interop*.dll files beside the executable are searched, the first match wins and
        ' case is ignored; a file that cannot be loaded throws out of Main.
        For Each file As String In IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "Interop*.dll")
            Dim t As Type = Assembly.LoadFrom(file).GetType(name, False, True)
            If t IsNot Nothing Then Return t
        Next
        Return Nothing
    End Function

    Private Sub CallMember(ByVal control As Control, ByVal call_ As String)
        ' The text splits at the first = only, so "Caption=a=b" gives the name Caption and one
        ' value "a=b".
        Dim parts As String() = call_.Split(New Char() {"="c}, 2)
        Dim name As String = parts(0)
        ' Each value stays a String for late binding to convert, e.g. "Width=120" passes "120";
        ' with no = the argument list is empty.
        Dim values As Object() = If(parts.Length > 1, parts(1).Split(","c).Cast(Of Object)().ToArray(), New Object() {})
        Dim t As Type = control.GetType()
        ' A method of that name on any level of the class wins over a property, and late binding
        ' picks the overload from the argument count and types.
        If t.GetMethods().Any(Function(m) m.Name = name) Then
            Dim result As Object = CallByName(control, name, CallType.Method, values)
            If result IsNot Nothing Then Console.WriteLine(name & " returned " & result.ToString())
        ElseIf values.Length = 0 OrElse If(t.GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.DeclaredOnly), t.GetProperty(name)).GetIndexParameters().Length = values.Length Then
            Console.WriteLine(name & " = " & Convert.ToString(CallByName(control, name, CallType.Get, values)))
        Else
            CallByName(control, name, CallType.Let, values)
        End If
    End Sub

    Private Function MakePrinter(ByVal ev As EventInfo) As [Delegate]
        ' Every delegate type has an Invoke method with the event's own parameters, so the lambda
        ' built from them fits whatever signature the event has.
        Dim invoke As MethodInfo = ev.EventHandlerType.GetMethod("Invoke")
        Dim params As ParameterExpression() = invoke.GetParameters().Select(Function(p) Expression.Parameter(p.ParameterType, p.Name)).ToArray()
        ' Each argument is boxed to Object so value types fit the single Object array that
        ' PrintEvent takes.
        Dim boxed As Expression() = params.Select(Function(p) CType(Expression.Convert(p, GetType(Object)), Expression)).ToArray()
        ' PrintEvent is looked up by name as static and non-public, so it must stay a Private
        ' module member under that name or GetMethod returns Nothing.
        Dim body As Expression = Expression.Call(GetType(Host).GetMethod("PrintEvent", BindingFlags.Static Or BindingFlags.NonPublic),
                                                 Expression.Constant(ev.Name), Expression.NewArrayInit(GetType(Object), boxed))
        ' Compiling yields a real delegate of the event's type, as AddEventHandler requires; for
        ' an event (sender, e) it calls PrintEvent("Name", {sender, e}).
        Return Expression.Lambda(ev.EventHandlerType, body, params).Compile()
    End Function

    Private Sub PrintEvent(ByVal name As String, ByVal args As Object())
        ' Convert.ToString prints Nothing as an empty string, and an event without arguments
        ' prints as "EVENT Name()".
        Console.WriteLine("EVENT " & name & "(" & String.Join(", ", args.Select(Function(a) Convert.ToString(a))) & ")")
    End Sub

End Module
