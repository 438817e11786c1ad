<ComClass(InteropToolStripControl.ClassId, InteropToolStripControl.InterfaceId, InteropToolStripControl.EventsId)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class InteropToolStripControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The container is private and not WithEvents, so it cannot appear in a Handles clause and
    ''' stays off the COM interface. It is Nothing until something assigns it, so any code that adds
    ''' components to it must create the container first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields, and assigning a new instance to a
    ''' field moves those handlers to it. Friend keeps the fields out of the COM interface, which
    ''' carries only public members.
    ''' </summary>
    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' A clause such as Handles FileNew.Click binds through this field by name. If the field is
    ''' renamed, every such clause has to change with it, or the compiler rejects the clause that
    ''' still uses the old name.
    ''' </summary>
    Friend WithEvents FileNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents FileSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents Find As System.Windows.Forms.ToolStripButton
    Friend WithEvents GoToSubtitle As System.Windows.Forms.ToolStripButton
    Friend WithEvents QuickView As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Separators are declared WithEvents like the buttons, but a ToolStripSeparator raises no
    ''' click worth handling. It only divides the strip visually, so removing or moving one changes
    ''' layout alone.
    ''' </summary>
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Notebook As System.Windows.Forms.ToolStripButton
    Friend WithEvents Converter As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A ToolStripSplitButton raises ButtonClick for its face and DropDownItemClicked for its menu.
    ''' Each split button can therefore report two different kinds of choice.
    ''' </summary>
    Friend WithEvents FileExport As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents Proof As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Waveform As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Each ToolStripMenuItem raises its own Click when chosen. When the item sits in an owner's
    ''' drop-down, the owner also raises DropDownItemClicked and passes this item in e.ClickedItem,
    ''' so a handler can tell items apart by comparing references with these fields.
    ''' </summary>
    Friend WithEvents AdobeEncoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AppleITunesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AvidNitrisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DVDAndBlurayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinalCutProToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlashXMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpruceMaestroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubRipToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DigitalCinemaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsMediaPlayerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YouTubeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AllExportFormatsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Clicking the arrow of a ToolStripSplitButton only opens its drop-down and raises no
    ''' ButtonClick. Handling the face alone therefore misses every menu choice, and handling
    ''' DropDownItemClicked alone misses presses on the face.
    ''' </summary>
    Friend WithEvents FileOpen As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FileBackups As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents SetBackupOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents syncvideotosubs As System.Windows.Forms.ToolStripButton
    Friend WithEvents DisplaySettings As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents VideoFormat As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The digits in these item names are part of the identifier only. Nothing at run time reads a
    ''' field name, so renaming one changes no behaviour once every reference to it is updated.
    ''' </summary>
    Friend WithEvents PAL720X57643ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NTSC720X48043ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ULTECH720X512ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HD1280X720ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HD1920X1080ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KFlat1998X1080ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KScope2048X858ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PAL720X57654ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NTSC720X48064ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayFont As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite the name, this is a separator and raises no click.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LoadPresets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebVTTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfileButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ProfileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfileDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfileProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileClean As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents FileImport As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents SpruceMaestroToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubRipToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebVTTToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YouTubeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AllImportFormatsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripMenuItem keeps its own Checked state. The private Boolean m_backUpsEnabled is a
    ''' separate plain field and does not follow that state by itself, so code that changes one must
    ''' set the other to keep them in step.
    ''' </summary>
    Friend WithEvents EnableBackups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenBackupFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProfileImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfileExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Checks As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ChooseChecksToRunToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckPunctuation As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents PunctuationRulesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ContextMenuStrip shows only when code calls Show on it or it is attached to a control's
    ''' ContextMenuStrip property or an item's DropDown. Declaring the field here does neither of
    ''' those things.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddOrRemoveButtonsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DefaultLayoutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSaveAll As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' These menus are separate ContextMenuStrip instances, and the items in one belong to that
    ''' strip alone. A ToolStripItem can have only one owner, so adding it to a second strip removes
    ''' it from the first.
    ''' </summary>
    Friend WithEvents cmClean As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmBackups As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmImport As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmExport As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmProfile As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmChecks As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmPunctuation As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmDisplay As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CleanFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmFiles As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VideoAspectRatio As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ToolStripMenuItem has no radio-group behaviour. Checking one of the aspect items does not
    ''' uncheck the others, so any exclusive choice among them has to be enforced by code that
    ''' clears the rest.
    ''' </summary>
    Friend WithEvents aspect43 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aspect169 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aspect185 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents aspect239 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite the name, this is a separator and raises no click.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' aspectNone sits in the same set as the other aspect items. The same rule applies: its
    ''' Checked state is not tied to theirs unless code ties it.
    ''' </summary>
    Friend WithEvents aspectNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KFlat3996X2160ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KScope1714X4096ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NetflixToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SCCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Inside this class the name Update refers to this button field, not to Control.Update. A
    ''' repaint call from here needs MyBase.Update.
    ''' </summary>
    Friend WithEvents Update As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' videoconverter is a separate field from Converter, and each raises its own Click. A handler
    ''' bound to one never runs when the other is pressed.
    ''' </summary>
    Friend WithEvents videoconverter As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Options As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents MediaPreferencesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UpgradeSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfileViewer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileLinkVideo As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' These three GUIDs are what ComClass registers as the class, the default interface and the
    ''' events interface. A host registered or compiled against them stops binding if any one
    ''' changes, so keep them fixed and distinct from every other COM class.
    ''' </summary>
    Public Const ClassId As String = "7ffba7d5-bb44-4f23-92df-0de53657ba75"
    ''' <summary>
    ''' ClassId, InterfaceId and EventsId must stay Const because attribute arguments must be
    ''' compile-time constants. A ReadOnly field in their place would not compile in the ComClass
    ''' attribute on this class.
    ''' </summary>
    Public Const InterfaceId As String = "b36e37d9-e9b1-4cb7-9555-389fa1b30d30"
    Public Const EventsId As String = "6077914f-5d34-4f50-9b68-2f5e7afc96b2"

#Region "ComClass Events"
    ''' <summary>
    ''' Shadows hides UserControl.Click so that this delegate-typed event is the one placed on the
    ''' COM events interface. Code holding the control through a Control or UserControl reference
    ''' still reaches the inherited Click, not this one.
    ''' </summary>
    Public Shadows Event Click As ClickEventHandler
    ''' <summary>
    ''' No Shadows is needed here because UserControl has a DoubleClick event but none named
    ''' DblClick. This declaration therefore hides nothing and simply adds a new event.
    ''' </summary>
    Public Event DblClick As DblClickEventHandler
    ''' <summary>
    ''' Only public events reach the COM events interface, and the host subscribes to them by these
    ''' names. Renaming or removing one breaks any host bound to it, even though this assembly still
    ''' compiles.
    ''' </summary>
    Public Event ButtonClicked As ButtonClickedEventHandler
    ''' <summary>
    ''' RaiseEvent on any of these events does nothing when no handler is subscribed. Code raising
    ''' them needs no null check, and a host that subscribes late simply misses earlier raises.
    ''' </summary>
    Public Event OpenButtonClicked As OpenButtonClickedEventHandler
    Public Event OpenDropDownClicked As OpenDropDownClickedEventHandler
    Public Event FileCleanClicked As FileCleanClickedEventHandler
    Public Event FileCleanSettingsClicked As FileCleanSettingsClickedEventHandler
    Public Event BackupButtonClicked As BackupButtonClickedEventHandler
    Public Event BackupDropDownClicked As BackupDropDownClickedEventHandler
    ''' <summary>
    ''' Each event is typed by its own delegate, whose parameters become the signature on the COM
    ''' events interface. Changing a delegate's parameter list changes what the host receives, even
    ''' though every RaiseEvent in this assembly is updated by the compiler.
    ''' </summary>
    Public Event ExportButtonClicked As ExportButtonClickedEventHandler
    Public Event ExportDropDownClicked As ExportDropDownClickedEventHandler
    Public Event ImportButtonClicked As ImportButtonClickedEventHandler
    Public Event ImportDropDownClicked As ImportDropDownClickedEventHandler
    Public Event AspectButtonClicked As AspectButtonClickedEventHandler
    Public Event AspectDropDownClicked As AspectDropDownClickedEventHandler
    Public Event ProfileDropDownClicked As ProfileDropDownClickedEventHandler
    Public Event DisplaySettingsClicked As DisplaySettingsClickedEventHandler
    Public Event DisplaySettingsDropDownClicked As DisplaySettingsDropDownClickedEventHandler
    ''' <summary>
    ''' TargetVideoFormatDropDownClicked and VideoFormatDropDownClicked are distinct events. A host
    ''' subscribed to one receives nothing when the other is raised.
    ''' </summary>
    Public Event TargetVideoFormatDropDownClicked As TargetVideoFormatDropDownClickedEventHandler
    Public Event VideoFormatDropDownClicked As VideoFormatDropDownClickedEventHandler
    Public Event ChecksButtonClicked As ChecksButtonClickedEventHandler
    Public Event CheckPunctuationButtonClicked As CheckPunctuationButtonClickedEventHandler
    Public Event ChecksDropDownClicked As ChecksDropDownClickedEventHandler
    Public Event PunctuationSettingsClicked As PunctuationSettingsClickedEventHandler
    Public Event AddOrRemoveButtonsClicked As AddOrRemoveButtonsClickedEventHandler
    Public Event DefaultLayoutButtonClicked As DefaultLayoutButtonClickedEventHandler
    Public Event UpdateButtonClicked As UpdateButtonClickedEventHandler
    Public Event UpdateChangesButtonClicked As UpdateChangesButtonClickedEventHandler
    ''' <summary>
    ''' A Visual Basic event can be raised only inside the class that declares it. A subclass that
    ''' needs to signal any of these events must call a member of this class that performs the
    ''' RaiseEvent.
    ''' </summary>
    Public Event VideoScalingChanged As VideoScalingChangedEventHandler
    Public Event OptionsClicked As OptionsClickedEventHandler
    Public Event MediaPreferencesClicked As MediaPreferencesClickedEventHandler

#End Region

    ''' <summary>
    ''' Both fields are private, so the COM host cannot see them. Any access from outside must go
    ''' through a public member.
    ''' </summary>
    Private m_backUpsEnabled As Boolean
    ''' <summary>
    ''' A Boolean field starts as False until something assigns it. Code reading m_modernIcons
    ''' before any assignment therefore sees False.
    ''' </summary>
    Private m_modernIcons As Boolean

End Class
