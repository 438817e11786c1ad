' Exposes a WinForms user control that hosts a ToolStrip to COM clients. Shared register and
' unregister hooks pass the control's type to a registration helper. Base-control clicks are
' re-raised as parameterless Click and DblClick events, and colors cross the boundary as Integer
' OLE colors. Toolbar items are found by name in ToolStripMain, so the button properties depend on
' item names matching the string the caller passes.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Partial Public Class InteropToolStripControl
    Inherits System.Windows.Forms.UserControl

#Region "COM Registration"
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    <ComUnregisterFunction()> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region

#Region "Interop Events"
#End Region

#Region "Legacy User Control Wrappers"
#Region "Events"
    ''' <summary>
    ''' The base EventArgs are dropped, so the COM-side event carries no arguments.
    ''' </summary>
    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        RaiseEvent DblClick()
    End Sub

#End Region
#Region "BaseClass Properties"
    Public Overloads Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    Public Property ForegroundColor() As Integer
        Get
            ' The helper converts in both directions, so a value set here and read back makes a
            ' round trip from Color to OLE form.
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' The getter has no body, so it returns Nothing. The setter always clears the image and shows
    ''' a notice only when a non-Nothing image was given.
    ''' </summary>
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
        End Get
        Set(ByVal value As System.Drawing.Image)
            If value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property
#End Region
#Region "Public Functions/Properties"
    Public Property ButtonEnabled(ByVal buttonName As String) As Boolean
        Get
            ' Items(name) yields Nothing for an unknown name, so both accessors then throw
            ' NullReferenceException.
            Return Me.ToolStripMain.Items(buttonName).Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.ToolStripMain.Items(buttonName).Enabled = value
        End Set
    End Property

    Public Property ButtonChecked(ByVal buttonName As String) As Boolean
        Get
            ' Late-bound access to Name and Checked needs Option Strict to be off. Only items
            ' whose exact type is ToolStripButton are matched, so subclasses and other item kinds
            ' are skipped. With no match, the getter ends without a Return and yields False.
            For Each ctlMenuControl As Object In Me.ToolStripMain.Items
                Select Case ctlMenuControl.GetType()
                    Case GetType(System.Windows.Forms.ToolStripButton)
                        If ctlMenuControl.Name = buttonName Then
                            Return ctlMenuControl.Checked
                        Else
                            Continue For
                        End If
                End Select
            Next
        End Get
        Set(ByVal value As Boolean)
            ' Sets every exact ToolStripButton with this name. An unknown name changes nothing and
            ' raises no error.
            For Each ctlMenuControl As Object In Me.ToolStripMain.Items
                Select Case ctlMenuControl.GetType()
                    Case GetType(System.Windows.Forms.ToolStripButton)
                        If ctlMenuControl.Name = buttonName Then
                            ctlMenuControl.Checked = value
                        End If
                End Select
            Next
        End Set
    End Property

#End Region
#End Region
End Class
