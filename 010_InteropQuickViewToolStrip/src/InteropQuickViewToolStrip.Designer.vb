<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InteropQuickViewToolStrip
    Inherits System.Windows.Forms.UserControl

#Region "Component Designer generated code"

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripMain As System.Windows.Forms.ToolStrip
    Friend WithEvents Open As System.Windows.Forms.ToolStripButton
    Friend WithEvents Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Cut As System.Windows.Forms.ToolStripButton
    Friend WithEvents Copy As System.Windows.Forms.ToolStripButton
    Friend WithEvents Paste As System.Windows.Forms.ToolStripButton
    Friend WithEvents Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AlignLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents AlignCentre As System.Windows.Forms.ToolStripButton
    Friend WithEvents AlignRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents Italic As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Stripe As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Row As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Color As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UndoButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AlignCentreLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmColor As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents White As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Red As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Green As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Yellow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Blue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Magenta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Cyan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmRow As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Row1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Row11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmOutline As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GS80 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GS82 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GS83 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GS84 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GS85 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Comment As System.Windows.Forms.ToolStripButton

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InteropQuickViewToolStrip))
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip()
        Me.Open = New System.Windows.Forms.ToolStripButton()
        Me.Save = New System.Windows.Forms.ToolStripButton()
        Me.Print = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.Cut = New System.Windows.Forms.ToolStripButton()
        Me.Copy = New System.Windows.Forms.ToolStripButton()
        Me.Paste = New System.Windows.Forms.ToolStripButton()
        Me.Delete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AlignLeft = New System.Windows.Forms.ToolStripButton()
        Me.AlignCentre = New System.Windows.Forms.ToolStripButton()
        Me.AlignRight = New System.Windows.Forms.ToolStripButton()
        Me.AlignCentreLeft = New System.Windows.Forms.ToolStripButton()
        Me.Italic = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Stripe = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Row = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Color = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.UndoButton = New System.Windows.Forms.ToolStripButton()
        Me.cmColor = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.White = New System.Windows.Forms.ToolStripMenuItem()
        Me.Red = New System.Windows.Forms.ToolStripMenuItem()
        Me.Green = New System.Windows.Forms.ToolStripMenuItem()
        Me.Yellow = New System.Windows.Forms.ToolStripMenuItem()
        Me.Blue = New System.Windows.Forms.ToolStripMenuItem()
        Me.Magenta = New System.Windows.Forms.ToolStripMenuItem()
        Me.Cyan = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmRow = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Row1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Row11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmOutline = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GS80 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GS82 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GS83 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GS84 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GS85 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Comment = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMain.SuspendLayout()
        Me.cmColor.SuspendLayout()
        Me.cmRow.SuspendLayout()
        Me.cmOutline.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripMain
        '
        Me.ToolStripMain.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripMain.BackgroundImage = CType(resources.GetObject("ToolStripMain.BackgroundImage"), System.Drawing.Image)
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Open, Me.Save, Me.Print, Me.toolStripSeparator, Me.Cut, Me.Copy, Me.Paste, Me.Delete, Me.ToolStripSeparator2, Me.AlignLeft, Me.AlignCentre, Me.AlignRight, Me.AlignCentreLeft, Me.Italic, Me.ToolStripSeparator3, Me.Stripe, Me.Row, Me.Color, Me.Comment, Me.ToolStripSeparator4, Me.UndoButton})
        Me.ToolStripMain.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMain.Name = "ToolStripMain"
        Me.ToolStripMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripMain.Size = New System.Drawing.Size(492, 25)
        Me.ToolStripMain.TabIndex = 1
        Me.ToolStripMain.Text = "ToolStrip1"
        '
        'Open
        '
        Me.Open.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Open.Image = CType(resources.GetObject("Open.Image"), System.Drawing.Image)
        Me.Open.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Open.Name = "Open"
        Me.Open.Size = New System.Drawing.Size(23, 22)
        Me.Open.Text = "&Open"
        Me.Open.ToolTipText = "Open a second file as read-only"
        '
        'Save
        '
        Me.Save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Save.Image = CType(resources.GetObject("Save.Image"), System.Drawing.Image)
        Me.Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Save.Name = "Save"
        Me.Save.Size = New System.Drawing.Size(23, 22)
        Me.Save.Text = "ToolStripButton1"
        Me.Save.ToolTipText = "Save selection to file"
        '
        'Print
        '
        Me.Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Print.Image = CType(resources.GetObject("Print.Image"), System.Drawing.Image)
        Me.Print.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Print.Name = "Print"
        Me.Print.Size = New System.Drawing.Size(23, 22)
        Me.Print.Text = "&Print"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'Cut
        '
        Me.Cut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Cut.Image = CType(resources.GetObject("Cut.Image"), System.Drawing.Image)
        Me.Cut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Cut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Cut.Name = "Cut"
        Me.Cut.Size = New System.Drawing.Size(23, 22)
        Me.Cut.Text = "C&ut"
        Me.Cut.ToolTipText = "Cut subtitles"
        '
        'Copy
        '
        Me.Copy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Copy.Image = CType(resources.GetObject("Copy.Image"), System.Drawing.Image)
        Me.Copy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Copy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Copy.Name = "Copy"
        Me.Copy.Size = New System.Drawing.Size(23, 22)
        Me.Copy.Text = "&Copy"
        Me.Copy.ToolTipText = "Copy subtitles"
        '
        'Paste
        '
        Me.Paste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Paste.Image = CType(resources.GetObject("Paste.Image"), System.Drawing.Image)
        Me.Paste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Paste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Paste.Name = "Paste"
        Me.Paste.Size = New System.Drawing.Size(23, 22)
        Me.Paste.Text = "&Paste"
        Me.Paste.ToolTipText = "Paste subtitles"
        '
        'Delete
        '
        Me.Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Delete.Image = CType(resources.GetObject("Delete.Image"), System.Drawing.Image)
        Me.Delete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Delete.Name = "Delete"
        Me.Delete.Size = New System.Drawing.Size(23, 22)
        Me.Delete.Text = "ToolStripButton1"
        Me.Delete.ToolTipText = "Delete subtitles"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'AlignLeft
        '
        Me.AlignLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignLeft.Image = CType(resources.GetObject("AlignLeft.Image"), System.Drawing.Image)
        Me.AlignLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignLeft.Name = "AlignLeft"
        Me.AlignLeft.Size = New System.Drawing.Size(23, 22)
        Me.AlignLeft.Text = "ToolStripButton4"
        Me.AlignLeft.ToolTipText = "Align left"
        '
        'AlignCentre
        '
        Me.AlignCentre.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignCentre.Image = CType(resources.GetObject("AlignCentre.Image"), System.Drawing.Image)
        Me.AlignCentre.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignCentre.Name = "AlignCentre"
        Me.AlignCentre.Size = New System.Drawing.Size(23, 22)
        Me.AlignCentre.Text = "ToolStripButton5"
        Me.AlignCentre.ToolTipText = "Align centre"
        '
        'AlignRight
        '
        Me.AlignRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignRight.Image = CType(resources.GetObject("AlignRight.Image"), System.Drawing.Image)
        Me.AlignRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignRight.Name = "AlignRight"
        Me.AlignRight.Size = New System.Drawing.Size(23, 22)
        Me.AlignRight.Text = "ToolStripButton6"
        Me.AlignRight.ToolTipText = "Align right"
        '
        'AlignCentreLeft
        '
        Me.AlignCentreLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignCentreLeft.Image = CType(resources.GetObject("AlignCentreLeft.Image"), System.Drawing.Image)
        Me.AlignCentreLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignCentreLeft.Name = "AlignCentreLeft"
        Me.AlignCentreLeft.Size = New System.Drawing.Size(23, 22)
        Me.AlignCentreLeft.Text = "ToolStripButton1"
        '
        'Italic
        '
        Me.Italic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Italic.Image = CType(resources.GetObject("Italic.Image"), System.Drawing.Image)
        Me.Italic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Italic.Name = "Italic"
        Me.Italic.Size = New System.Drawing.Size(23, 22)
        Me.Italic.Text = "ToolStripButton2"
        Me.Italic.ToolTipText = "Toggle italics"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'Stripe
        '
        Me.Stripe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Stripe.Image = CType(resources.GetObject("Stripe.Image"), System.Drawing.Image)
        Me.Stripe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Stripe.Name = "Stripe"
        Me.Stripe.Size = New System.Drawing.Size(29, 22)
        Me.Stripe.Text = "ToolStripDropDownButton1"
        Me.Stripe.ToolTipText = "Outline"
        '
        'Row
        '
        Me.Row.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Row.Image = CType(resources.GetObject("Row.Image"), System.Drawing.Image)
        Me.Row.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Row.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Row.Name = "Row"
        Me.Row.Size = New System.Drawing.Size(29, 22)
        Me.Row.Text = "ToolStripButton3"
        Me.Row.ToolTipText = "Row number"
        '
        'Color
        '
        Me.Color.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Color.Image = CType(resources.GetObject("Color.Image"), System.Drawing.Image)
        Me.Color.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Color.Name = "Color"
        Me.Color.Size = New System.Drawing.Size(29, 22)
        Me.Color.Text = "ToolStripButton11"
        Me.Color.ToolTipText = "Subtitle colour"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'UndoButton
        '
        Me.UndoButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UndoButton.Image = CType(resources.GetObject("UndoButton.Image"), System.Drawing.Image)
        Me.UndoButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.UndoButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(23, 22)
        Me.UndoButton.Text = "ToolStripButton2"
        Me.UndoButton.ToolTipText = "Undo"
        '
        'cmColor
        '
        Me.cmColor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.White, Me.Red, Me.Green, Me.Yellow, Me.Blue, Me.Magenta, Me.Cyan})
        Me.cmColor.Name = "cmColor"
        Me.cmColor.Size = New System.Drawing.Size(122, 158)
        '
        'White
        '
        Me.White.Name = "White"
        Me.White.Size = New System.Drawing.Size(121, 22)
        Me.White.Text = "White"
        '
        'Red
        '
        Me.Red.Name = "Red"
        Me.Red.Size = New System.Drawing.Size(121, 22)
        Me.Red.Text = "Red"
        '
        'Green
        '
        Me.Green.Name = "Green"
        Me.Green.Size = New System.Drawing.Size(121, 22)
        Me.Green.Text = "Green"
        '
        'Yellow
        '
        Me.Yellow.Name = "Yellow"
        Me.Yellow.Size = New System.Drawing.Size(121, 22)
        Me.Yellow.Text = "Yellow"
        '
        'Blue
        '
        Me.Blue.Name = "Blue"
        Me.Blue.Size = New System.Drawing.Size(121, 22)
        Me.Blue.Text = "Blue"
        '
        'Magenta
        '
        Me.Magenta.Name = "Magenta"
        Me.Magenta.Size = New System.Drawing.Size(121, 22)
        Me.Magenta.Text = "Magenta"
        '
        'Cyan
        '
        Me.Cyan.Name = "Cyan"
        Me.Cyan.Size = New System.Drawing.Size(121, 22)
        Me.Cyan.Text = "Cyan"
        '
        'cmRow
        '
        Me.cmRow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Row1, Me.Row2, Me.Row3, Me.Row4, Me.Row5, Me.Row6, Me.Row7, Me.Row8, Me.Row9, Me.Row10, Me.Row11})
        Me.cmRow.Name = "cmRow"
        Me.cmRow.Size = New System.Drawing.Size(87, 246)
        '
        'Row1
        '
        Me.Row1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row1.Name = "Row1"
        Me.Row1.Size = New System.Drawing.Size(86, 22)
        Me.Row1.Text = "01"
        '
        'Row2
        '
        Me.Row2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row2.Name = "Row2"
        Me.Row2.Size = New System.Drawing.Size(86, 22)
        Me.Row2.Text = "02"
        '
        'Row3
        '
        Me.Row3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row3.Name = "Row3"
        Me.Row3.Size = New System.Drawing.Size(86, 22)
        Me.Row3.Text = "03"
        '
        'Row4
        '
        Me.Row4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row4.Name = "Row4"
        Me.Row4.Size = New System.Drawing.Size(86, 22)
        Me.Row4.Text = "04"
        '
        'Row5
        '
        Me.Row5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row5.Name = "Row5"
        Me.Row5.Size = New System.Drawing.Size(86, 22)
        Me.Row5.Text = "05"
        '
        'Row6
        '
        Me.Row6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row6.Name = "Row6"
        Me.Row6.Size = New System.Drawing.Size(86, 22)
        Me.Row6.Text = "06"
        '
        'Row7
        '
        Me.Row7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row7.Name = "Row7"
        Me.Row7.Size = New System.Drawing.Size(86, 22)
        Me.Row7.Text = "07"
        '
        'Row8
        '
        Me.Row8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row8.Name = "Row8"
        Me.Row8.Size = New System.Drawing.Size(86, 22)
        Me.Row8.Text = "08"
        '
        'Row9
        '
        Me.Row9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row9.Name = "Row9"
        Me.Row9.Size = New System.Drawing.Size(86, 22)
        Me.Row9.Text = "09"
        '
        'Row10
        '
        Me.Row10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row10.Name = "Row10"
        Me.Row10.Size = New System.Drawing.Size(86, 22)
        Me.Row10.Text = "10"
        '
        'Row11
        '
        Me.Row11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Row11.Name = "Row11"
        Me.Row11.Size = New System.Drawing.Size(86, 22)
        Me.Row11.Text = "11"
        '
        'cmOutline
        '
        Me.cmOutline.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GS80, Me.ToolStripSeparator1, Me.GS82, Me.GS83, Me.GS84, Me.GS85})
        Me.cmOutline.Name = "cmOutline"
        Me.cmOutline.Size = New System.Drawing.Size(181, 120)
        '
        'GS80
        '
        Me.GS80.Name = "GS80"
        Me.GS80.Size = New System.Drawing.Size(180, 22)
        Me.GS80.Text = "None"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(177, 6)
        '
        'GS82
        '
        Me.GS82.Name = "GS82"
        Me.GS82.Size = New System.Drawing.Size(180, 22)
        Me.GS82.Text = "Box Outline"
        '
        'GS83
        '
        Me.GS83.Name = "GS83"
        Me.GS83.Size = New System.Drawing.Size(180, 22)
        Me.GS83.Text = "Ghost Box Outline"
        '
        'GS84
        '
        Me.GS84.Name = "GS84"
        Me.GS84.Size = New System.Drawing.Size(180, 22)
        Me.GS84.Text = "Stripe Outline"
        '
        'GS85
        '
        Me.GS85.Name = "GS85"
        Me.GS85.Size = New System.Drawing.Size(180, 22)
        Me.GS85.Text = "Ghost Stripe Outline"
        '
        'Comment
        '
        Me.Comment.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Comment.Image = CType(resources.GetObject("Comment.Image"), System.Drawing.Image)
        Me.Comment.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Comment.Name = "Comment"
        Me.Comment.Size = New System.Drawing.Size(23, 22)
        Me.Comment.Text = "ToolStripButton1"
        '
        'InteropQuickViewToolStrip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.ToolStripMain)
        Me.Name = "InteropQuickViewToolStrip"
        Me.Size = New System.Drawing.Size(492, 27)
        Me.ToolStripMain.ResumeLayout(False)
        Me.ToolStripMain.PerformLayout()
        Me.cmColor.ResumeLayout(False)
        Me.cmRow.ResumeLayout(False)
        Me.cmOutline.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
