Imports System.Text
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Security.Permissions

''' <summary>
''' The three GUIDs must equal ClassId, InterfaceId and EventsId below.
''' </summary>
<ComClass("6ca3aeb5-c7d2-462b-a2f7-2eb7f084e360", "ba6ba03a-5160-4a87-90dd-1bbd68f8d20c", "0b0834ea-e0d5-4a6b-9867-fa1f158f72d6")> _
Public Class InteropComboBox
    Inherits UserControl

    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "6ca3aeb5-c7d2-462b-a2f7-2eb7f084e360"
    Public Const InterfaceId As String = "ba6ba03a-5160-4a87-90dd-1bbd68f8d20c"
    Public Const EventsId As String = "0b0834ea-e0d5-4a6b-9867-fa1f158f72d6"

    '-----------------------------------------------------------------------
    '
    '   Name:           Register
    '      
    '   Description:    Necessary for COM registration. This function 
    '                   is called when the component is registered for COM interop. 
    '        
    '-----------------------------------------------------------------------
    <ComRegisterFunctionAttribute(), EditorBrowsableAttribute(EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub
    <EditorBrowsableAttribute(EditorBrowsableState.Never), ComUnregisterFunctionAttribute()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    '-----------------------------------------------------------------------
#Region "Basic Events Passthrough"
    Public Event Click()
    Public Event DblClick()

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        RaiseEvent DblClick()
    End Sub
#End Region

#Region "Basic Passthroughs"
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
        End Set
    End Property
    ''' <summary>
    ''' Colours cross COM as OLE_COLOR integers.
    ''' </summary>
    Public Shadows Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(Me.ForeColor)
        End Get
        Set(ByVal Value As Integer)
            Me.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property
    Public Shadows Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(Me.BackColor)
        End Get
        Set(ByVal Value As Integer)
            Me.BackColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Drawing.Image)
            ' The image is always discarded, and the getter always returns Nothing.
            If value IsNot Nothing Then MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
            MyBase.BackgroundImage = Nothing
        End Set
    End Property


    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub
#End Region

#Region "Input Handling"

    Public Sub New()
        InitializeComponent()
        Me.OnCreateControl()
        Application.EnableVisualStyles()
    End Sub


    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        'This is added to handle Focus events for ActiveX normally, these are not fired automatically in ActiveX Containers.

        Const WM_SETFOCUS As Integer = &H7
        Const WM_DESTROY As Integer = &H2
        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204

        ' Enter is raised from WM_SETFOCUS because ActiveX containers do not raise it.
        If m.Msg = WM_SETFOCUS Then
            Me.OnEnter(New System.EventArgs)
        End If

        If m.Msg = WM_PARENTNOTIFY Then
            ' A mouse click on a child raises Enter only when focus is not already inside, which
            ' avoids a second Enter.
            If m.WParam.ToInt32 = WM_LBUTTONDOWN OrElse m.WParam.ToInt32 = WM_RBUTTONDOWN Then
                If Not ContainsFocus Then Me.OnEnter(New System.EventArgs)
            End If
        End If

        ' The control disposes itself when its window is destroyed. The guards keep a Dispose
        ' already in progress from being re-entered.
        If m.Msg = WM_DESTROY AndAlso Not IsDisposed AndAlso Not Disposing AndAlso Not RecreatingHandle Then
            'We need this code in the ActiveX version in order to get the control to clean itself up.
            Me.Dispose()
            GC.Collect()
        End If
        MyBase.WndProc(m)
    End Sub

    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' Every child added gets the handler, so Leave and validation fire when focus goes to the
        ' container.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf Me.ValidationHandler)
    End Sub

    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Focus moving to another child is not a leave.
        If ContainsFocus Then Exit Sub
        OnLeave(e)

        If CausesValidation Then
            Dim ce As New CancelEventArgs()
            OnValidating(ce)

            ' A cancelled validation puts focus back on the active child and Validated is not
            ' raised.
            If ce.Cancel Then
                If ActiveControl IsNot Nothing Then ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If
    End Sub

#End Region

#Region "List/Combobox Events"
    Public Event EnterPressed()
    Public Event EscPressed()
    Public Event AltPressed(ByVal keyChar As String)
    Public Event ValueChanged()
    Public Event IndexChanged()
    Public Event TextChanged()
#End Region


    Private MeChanging As Boolean


    ''' <summary>
    ''' An index outside 0 to ListCount - 1 throws.
    ''' </summary>
    Public Shadows Property List(ByVal index As Integer) As String
        Get
            Return ComboBox1.Items(index)
        End Get
        Set(ByVal Value As String)
            ComboBox1.Items(index) = Value
        End Set
    End Property

    Public Property ListIndex() As Integer
        Get
            Return ComboBox1.SelectedIndex
        End Get
        Set(ByVal Value As Integer)
            ' MeChanging stops IndexChanged from firing for a selection made in code; ValueChanged
            ' still fires. An index the combo rejects is swallowed and leaves the selection as it
            ' was. The flag is reset afterwards because nothing escapes the Catch.
            MeChanging = True
            Try
                ComboBox1.SelectedIndex = Value
            Catch ex As Exception

            End Try
            MeChanging = False
        End Set
    End Property

    Public ReadOnly Property ListCount() As Integer
        Get
            Return ComboBox1.Items.Count
        End Get

    End Property
    Public Overrides Property Text() As String
        Get
            Return ComboBox1.Text
        End Get
        Set(ByVal Value As String)
            ComboBox1.Text = Value
        End Set
    End Property

    Public Property Sorted() As Boolean
        Get
            Return ComboBox1.Sorted
        End Get
        Set(ByVal Value As Boolean)
            ComboBox1.Sorted = Value
        End Set
    End Property

    ''' <summary>
    ''' The integer is cast to ComboBox FlatStyle. A value outside that enum is rejected by the
    ''' combo.
    ''' </summary>
    Public Property FlatStyle() As Integer
        Get
            Return ComboBox1.FlatStyle
        End Get
        Set(ByVal Value As Integer)
            ComboBox1.FlatStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' 0 is Simple, 1 is DropDown and 2 is DropDownList. Other values are rejected by the combo.
    ''' </summary>
    Public Property Style() As Integer
        Get
            Return ComboBox1.DropDownStyle
        End Get
        Set(ByVal Value As Integer)
            ComboBox1.DropDownStyle = Value
        End Set
    End Property
    Public Property MaxDropDownItems() As Integer
        Get
            Return ComboBox1.MaxDropDownItems
        End Get
        Set(ByVal Value As Integer)
            ' IntegralHeight is cleared so the drop-down height follows MaxDropDownItems.
            ComboBox1.IntegralHeight = False
            ComboBox1.MaxDropDownItems = Value
        End Set
    End Property
    Public Property EnableKeyCodetoUnicode As Boolean
        Get
            Return m_enableKeycodeToUnicode
        End Get
        Set(value As Boolean)
            m_enableKeycodeToUnicode = value
        End Set
    End Property
    Private m_enableKeycodeToUnicode As Boolean = True

#Region "Modular Code"
    Public Sub AddItem(ByVal item As String)
        ComboBox1.Items.Add(item)
    End Sub
    Public Sub AddItem(ByVal item As String, ByVal index As Integer)
        ComboBox1.Items.Insert(index, item)
    End Sub
    Public Sub RemoveItem(ByVal index As Integer)
        ComboBox1.Items.RemoveAt(index)
    End Sub
    Public Sub BeginUpdate()
        ComboBox1.BeginUpdate()
    End Sub
    Public Sub EndUpdate()
        ComboBox1.EndUpdate()
    End Sub

    Public Sub Clear()
        ComboBox1.Items.Clear()
    End Sub
#End Region


#Region "KeyCodeToUnicode Support"

    Private Sub ComboBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        If e.Alt Then
            ' The key code is sent as a character, so Alt+A gives Chr(65), "A", whether or not
            ' Shift is held.
            RaiseEvent AltPressed(Chr(e.KeyCode))
        End If
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            RaiseEvent EnterPressed()
            ' Enter is consumed after EnterPressed is raised, so the combo itself never acts on
            ' it.
            e.Handled = True
            e.SuppressKeyPress = True
        End If
        ' Esc is caught here, as Enter is, and not in KeyPress: Mono posts no KeyPress for Esc
        ' when X has no input method.
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            e.Handled = True
            e.SuppressKeyPress = True
            RaiseEvent EscPressed()
        End If

        Dim virtualKey As UInteger = e.KeyCode
        Dim uiMapChar As UInteger = MapVirtualKey(virtualKey, MapType.MAPVK_VK_TO_CHAR)

        ' With translation turned off, only the Alt, Enter and Esc checks above apply and keys
        ' take their normal path.
        If m_enableKeycodeToUnicode = True Then
            ' MapVirtualKey with MAPVK_VK_TO_CHAR sets the top bit for a dead key, so the 32-digit
            ' binary form starts with "1" only then. For example, &H80000000 Or &H60 pads to
            ' "10000000000000000000000001100000", while any value below &H80000000 is padded with
            ' leading zeros.
            Dim sMapChar32 As String = Convert.ToString(CLng(uiMapChar), 2).PadLeft(32, "0")
            If sMapChar32.StartsWith("1") Then
                e.Handled = True
                ' The flag lasts across KeyDown calls, so the key after a dead key is not
                ' translated here and Windows can compose the accented character itself.
                deadKeyPending = True
                Exit Sub
            End If

            ' While the flag is set, a Shift keydown keeps it set so the shifted key that follows
            ' is also left alone. Any other key clears it and goes to default processing
            ' untranslated.
            If deadKeyPending = True Then
                If e.Shift Then
                    deadKeyPending = True
                    e.Handled = True
                Else
                    deadKeyPending = False
                End If
                Exit Sub
            End If


            ' Ctrl combinations are never translated, so clipboard and other shortcuts keep their
            ' normal behaviour.
            If Not e.Control Then
                Select Case e.KeyCode
                        'IGNORED Definitions
                    Case Keys.Delete, Keys.Back, Keys.Right, Keys.Left, Keys.Up, Keys.Down, Keys.Home, Keys.End, _
                        Keys.Enter, Keys.Escape, Keys.Menu, Keys.Alt
                    Case Keys.F1 To Keys.F12, Keys.Space
                    Case Else
                        Dim strToUnicode As String = KeyCodeToUnicode(e.KeyCode)
                        Select Case strToUnicode
                            ' An empty result means no translation, or that the keyboard state
                            ' could not be read, so the key gets default handling.
                            Case ""
                            ' These results are left to the combo's own key handling instead of
                            ' being inserted here.
                            Case ".", "?", """"

                            Case Else
                                ' Translated text goes in at the caret. SuppressKeyPress stops the
                                ' following KeyPress, so the character is not inserted a second
                                ' time.
                                ComboBox1.SelectedText = strToUnicode
                                e.Handled = True
                                e.SuppressKeyPress = True
                        End Select
                End Select
            End If
        End If
    End Sub

    'Legacy Constructs for KeyCodetoUnicode support.
    <DllImport("user32.dll")> _
    Private Shared Function ToUnicodeEx( _
         ByVal wVirtKey As UInteger, _
         ByVal wScanCode As UInteger, _
         ByVal lpKeyState As Byte(), _
         <Out(), MarshalAs(UnmanagedType.LPWStr)> ByVal pwszBuff As StringBuilder, _
         ByVal cchBuff As Int32, _
         ByVal wFlags As UInteger, _
         ByVal dwhkl As IntPtr) As Int32
    End Function

    <DllImport("user32.dll")> _
    Public Shared Function GetKeyboardLayout(ByVal idThread As UInteger) As IntPtr
    End Function
    <DllImport("user32.dll")> _
    Public Shared Function ToUnicode( _
         ByVal wVirtKey As UInteger, _
         ByVal wScanCode As UInteger, _
         ByVal lpKeyState As Byte(), _
         <Out(), MarshalAs(UnmanagedType.LPWStr)> ByVal pwszBuff As StringBuilder, _
         ByVal cchBuff As Int32, _
         ByVal wFlags As UInteger) As Int32
    End Function

    <DllImport("user32.dll")> _
    Public Shared Function GetKeyboardState(ByVal lpKeyState As Byte()) As Boolean
    End Function


    <DllImport("user32.dll")> _
    Public Shared Function MapVirtualKey(ByVal uCode As UInteger, ByVal uMapType As MapType) As UInteger
        'This macros translate a virtual-key code into a scan code or character value, 
        'or translate a scan code into a virtual-key code.
        ' Parameter - uMapType : Indicates the translation to be performed.
    End Function

    Private deadKeyPending As Boolean


    Public Enum MapType As UInteger
        '[in] uCode is a virtual-key code and is translated into a scan code. 
        '    If it is a virtual-key code that does not distinguish between left- and right-hand keys, the left-hand scan code is returned. 
        '       If there is no translation, the function returns 0.
        MAPVK_VK_TO_VSC = &H0
        '[in] uCode is a scan code and is translated into a virtual-key code 
        '       that does not distinguish between left- and right-hand keys.
        '    If there is no translation, the function returns 0.
        MAPVK_VSC_TO_VK = &H1
        '[in] uCode is a virtual-key code and is translated into an unshifted character value 
        '       in the low order word of the return value. 
        '   Dead keys (diacritics) are indicated by setting the top bit of the return value. 
        '   If there is no translation, the function returns 0.
        MAPVK_VK_TO_CHAR = &H2
        '[in] uCode is a scan code and is translated into a virtual-key code that distinguishes between left- and right-hand keys.
        '    If there is no translation, the function returns 0.
        ' Win2k or higher : Translates a scan code to a virtual-key code 
        ' that distinguishes between left- and right-hand keys.
        MAPVK_VSC_TO_VK_EX = 3
    End Enum

#End Region

#Region "Event Mappings "
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' IndexChanged is raised only for changes not made through ListIndex.
        If MeChanging = False Then RaiseEvent IndexChanged()

    End Sub

    Private Sub ComboBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedValueChanged
        RaiseEvent ValueChanged()

    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        RaiseEvent TextChanged()

    End Sub

#End Region

#Region "KeyCodeToUnicode Modular Code"
    Public Function KeyCodeToUnicode(ByVal key As System.Windows.Forms.Keys) As String

        ' this function returns the unicode character for a keyboard value according to the current keyboard layout...

        Dim uiScanCode As UInteger
        ' GetKeyboardState needs 256 bytes, one per virtual-key code.
        Dim keyboardState(0 To 255) As Byte
        Dim keyboardStateStatus As Boolean = GetKeyboardState(keyboardState)
        Dim virtualKey As UInteger = key
        Dim keyboardLayout As IntPtr
        Dim unicodeBuilder As StringBuilder

        Dim bufferLength As Int32

        ' if the BYTE array can't be populated with zero because the function call fails, GIVE UP!

        If keyboardStateStatus = False Then
            Return ""
        Else
            ' The KEYDOWN ScanCode is found with the scancode translation function

            uiScanCode = MapVirtualKey(virtualKey, MapType.MAPVK_VK_TO_VSC)

            ' Short of running this as a timer - I will dynamically grab the keyboard layout.

            keyboardLayout = GetKeyboardLayout(Nothing)

            ' Translate the key into the unicode character using the KEYvalue, the ScanCode And Keyboardlayout
            unicodeBuilder = New StringBuilder

            ' Flags 0 lets ToUnicodeEx update the keyboard's dead-key state. The full keyboard
            ' state passed in carries Shift, Caps Lock and AltGr into the result.
            bufferLength = ToUnicodeEx(virtualKey, uiScanCode, keyboardState, unicodeBuilder, 5, 0, keyboardLayout)
            ' Only the returned count of characters is valid; -1 (a dead key) keeps its character.
            If bufferLength >= 0 AndAlso bufferLength < unicodeBuilder.Length Then unicodeBuilder.Length = bufferLength

            Return unicodeBuilder.ToString
        End If
    End Function


    Public Shared Function GetCharFromKey(ByVal key As Keys) As Char
        Dim ch As Char = " "

        Dim buf(255) As Byte
        GetKeyboardState(buf)

        Dim scanCode As UInteger = MapVirtualKey(CType(key, UInteger), MapType.MAPVK_VK_TO_VSC)

        ' ToUnicode translates the key to one ore more UNICODE characters
        ' (may be 2 or no chars depending on key state and current keyboard layout)
        Dim sb As StringBuilder = New StringBuilder(2)
        Dim result As Integer = ToUnicode(CType(key, UInteger), scanCode, buf, sb, sb.Capacity, 0)

        ' result can be -1, 0, 1, 2
        ' if the key is a deadkey the result is -1
        ' if the key has no unicode translation the result is 0
        ' if the key can be translated to a single unicode the result is 1
        ' else the result is 2 (not very probable)

        Select Case result

            Case -1
                Return ""

            Case 0
                Return ""
            Case 1
                ch = sb.Chars(0)
            Case Else

                ' When ToUnicode returns 2 characters, only the first one is returned.
                ch = sb.Chars(0)

        End Select


        Return ch

    End Function


#End Region

#Region "Item Data"

    'Basic class for storing data in the combolists.
    Public Class itemData
        Public m_item As String
        Public m_itemData As Object
        Sub New(ByVal item As String, ByVal data As Object)
            m_item = item
            m_itemData = data
        End Sub
        ''' <summary>
        ''' ToString gives the text the combo shows when an itemData is stored as an item.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return m_item
        End Function
    End Class
#End Region

End Class
