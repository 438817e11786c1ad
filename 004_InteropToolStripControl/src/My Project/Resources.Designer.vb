Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up the toolbar bitmaps in Resources.resx.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("InteropToolStripControl.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property SyncArrow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SyncArrow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SyncArrowRed() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SyncArrowRed", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _goto_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_goto_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _goto_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_goto_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property backuparrow_off_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("backuparrow_off_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property backuparrow_on_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("backuparrow_on_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property backups_off_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("backups_off_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property backups_on_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("backups_on_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property checks_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("checks_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property checks_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("checks_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property converter_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("converter_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property displaysettings_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("displaysettings_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property export_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property export_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("export_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fileclean_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fileclean_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fileclean_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fileclean_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property filenew_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("filenew_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property filenew_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("filenew_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fileopen_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fileopen_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fileopen_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fileopen_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property find_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("find_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property find_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("find_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property import_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("import_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property import_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("import_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property info_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("info_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property letterbox_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("letterbox_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property measure_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("measure_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property measure_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("measure_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property notebook_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("notebook_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property noteboook_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("noteboook_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property punctuation_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("punctuation_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property punctuation_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("punctuation_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property quickview_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("quickview_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qv_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("qv_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property saveall_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("saveall_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property saveall_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("saveall_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property saveas_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("saveas_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property saveas_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("saveas_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property settings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("settings", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property spell_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("spell_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property spell_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("spell_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sync_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sync_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property waveform_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("waveform_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property waveform_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("waveform_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
