Partial Class Form1
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
	Friend WithEvents mnuInsertScreen As System.Windows.Forms.MenuItem
	Friend WithEvents barAirbrush As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
	Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents propCard As System.Windows.Forms.PropertyGrid
	Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
	Friend WithEvents CardCanvas1 As MyCardDesigner.CardCanvas
	Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
	Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
	Friend WithEvents panelPosition As System.Windows.Forms.StatusBarPanel
	Friend WithEvents panelStatus As System.Windows.Forms.StatusBarPanel
	Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
	Friend WithEvents barSave As System.Windows.Forms.ToolBarButton
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents barSearch As System.Windows.Forms.ToolBarButton
	Friend WithEvents barCopy As System.Windows.Forms.ToolBarButton
	Friend WithEvents barPaste As System.Windows.Forms.ToolBarButton
	Friend WithEvents barDelete As System.Windows.Forms.ToolBarButton
	Friend WithEvents barSep As System.Windows.Forms.ToolBarButton
	Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEffectBlur As System.Windows.Forms.MenuItem
	Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
	Friend WithEvents bar As System.Windows.Forms.ToolBarButton
	Friend WithEvents barSelect As System.Windows.Forms.ToolBarButton
	Friend WithEvents barPic As System.Windows.Forms.ToolBarButton
	Friend WithEvents barShape As System.Windows.Forms.ToolBarButton
	Friend WithEvents barText As System.Windows.Forms.ToolBarButton
	Friend WithEvents barContact As System.Windows.Forms.ToolBarButton
	Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFileNew As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFileOpen As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFileSave As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFileUpload As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFilePrint As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFilePrintPreview As System.Windows.Forms.MenuItem
	Friend WithEvents mnuInsertPicture As System.Windows.Forms.MenuItem
	Friend WithEvents mnuInsertShape As System.Windows.Forms.MenuItem
	Friend WithEvents mnuInsertText As System.Windows.Forms.MenuItem
	Friend WithEvents mnuInsertContact As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEffect As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEffectDesaturate As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEffectEmboss As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEffectFrostGlass As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEffectInvert As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEffectPainting As System.Windows.Forms.MenuItem
	Friend WithEvents mnuManageAccount As System.Windows.Forms.MenuItem
	Friend WithEvents mnuToolsContacts As System.Windows.Forms.MenuItem
	Friend WithEvents mnuDownloadShapes As System.Windows.Forms.MenuItem
	Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents mnuOpenLocal As System.Windows.Forms.MenuItem
	Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
	Friend WithEvents mnuSaveAs As System.Windows.Forms.MenuItem

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
		Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
		Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
		Me.MenuItem1 = New System.Windows.Forms.MenuItem
		Me.mnuFileNew = New System.Windows.Forms.MenuItem
		Me.mnuFileOpen = New System.Windows.Forms.MenuItem
		Me.mnuOpenLocal = New System.Windows.Forms.MenuItem
		Me.MenuItem4 = New System.Windows.Forms.MenuItem
		Me.mnuFileSave = New System.Windows.Forms.MenuItem
		Me.mnuSaveAs = New System.Windows.Forms.MenuItem
		Me.mnuFileUpload = New System.Windows.Forms.MenuItem
		Me.MenuItem7 = New System.Windows.Forms.MenuItem
		Me.mnuFilePrint = New System.Windows.Forms.MenuItem
		Me.mnuFilePrintPreview = New System.Windows.Forms.MenuItem
		Me.MenuItem10 = New System.Windows.Forms.MenuItem
		Me.mnuExit = New System.Windows.Forms.MenuItem
		Me.MenuItem12 = New System.Windows.Forms.MenuItem
		Me.MenuItem13 = New System.Windows.Forms.MenuItem
		Me.MenuItem14 = New System.Windows.Forms.MenuItem
		Me.MenuItem16 = New System.Windows.Forms.MenuItem
		Me.MenuItem17 = New System.Windows.Forms.MenuItem
		Me.MenuItem18 = New System.Windows.Forms.MenuItem
		Me.MenuItem11 = New System.Windows.Forms.MenuItem
		Me.mnuInsertPicture = New System.Windows.Forms.MenuItem
		Me.mnuInsertShape = New System.Windows.Forms.MenuItem
		Me.mnuInsertText = New System.Windows.Forms.MenuItem
		Me.mnuInsertContact = New System.Windows.Forms.MenuItem
		Me.mnuInsertScreen = New System.Windows.Forms.MenuItem
		Me.mnuEffect = New System.Windows.Forms.MenuItem
		Me.mnuEffectBlur = New System.Windows.Forms.MenuItem
		Me.mnuEffectDesaturate = New System.Windows.Forms.MenuItem
		Me.mnuEffectEmboss = New System.Windows.Forms.MenuItem
		Me.mnuEffectFrostGlass = New System.Windows.Forms.MenuItem
		Me.mnuEffectInvert = New System.Windows.Forms.MenuItem
		Me.mnuEffectPainting = New System.Windows.Forms.MenuItem
		Me.MenuItem20 = New System.Windows.Forms.MenuItem
		Me.mnuManageAccount = New System.Windows.Forms.MenuItem
		Me.mnuToolsContacts = New System.Windows.Forms.MenuItem
		Me.mnuDownloadShapes = New System.Windows.Forms.MenuItem
		Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
		Me.MenuItem30 = New System.Windows.Forms.MenuItem
		Me.propCard = New System.Windows.Forms.PropertyGrid
		Me.ToolBar1 = New System.Windows.Forms.ToolBar
		Me.barSave = New System.Windows.Forms.ToolBarButton
		Me.barSearch = New System.Windows.Forms.ToolBarButton
		Me.barSep = New System.Windows.Forms.ToolBarButton
		Me.barCopy = New System.Windows.Forms.ToolBarButton
		Me.barPaste = New System.Windows.Forms.ToolBarButton
		Me.barDelete = New System.Windows.Forms.ToolBarButton
		Me.bar = New System.Windows.Forms.ToolBarButton
		Me.barSelect = New System.Windows.Forms.ToolBarButton
		Me.barPic = New System.Windows.Forms.ToolBarButton
		Me.barShape = New System.Windows.Forms.ToolBarButton
		Me.barText = New System.Windows.Forms.ToolBarButton
		Me.barContact = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
		Me.barAirbrush = New System.Windows.Forms.ToolBarButton
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.StatusBar1 = New System.Windows.Forms.StatusBar
		Me.panelStatus = New System.Windows.Forms.StatusBarPanel
		Me.panelPosition = New System.Windows.Forms.StatusBarPanel
		Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
		Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
		Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.CardCanvas1 = New MyCardDesigner.CardCanvas
		CType(Me.panelStatus, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.panelPosition, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem12, Me.MenuItem11, Me.mnuEffect, Me.MenuItem20, Me.mnuHelpAbout})
		'
		'MenuItem1
		'
		Me.MenuItem1.Index = 0
		Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.mnuFileSave, Me.mnuSaveAs, Me.mnuFileUpload, Me.MenuItem7, Me.mnuFilePrint, Me.mnuFilePrintPreview, Me.MenuItem10, Me.mnuExit})
		Me.MenuItem1.Text = "Card"
		'
		'mnuFileNew
		'
		Me.mnuFileNew.Index = 0
		Me.mnuFileNew.Text = "New"
		'
		'mnuFileOpen
		'
		Me.mnuFileOpen.Index = 1
		Me.mnuFileOpen.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenLocal, Me.MenuItem4})
		Me.mnuFileOpen.Text = "Open"
		'
		'mnuOpenLocal
		'
		Me.mnuOpenLocal.Index = 0
		Me.mnuOpenLocal.Text = "Local"
		'
		'MenuItem4
		'
		Me.MenuItem4.Index = 1
		Me.MenuItem4.Text = "From sharedcards.example"
		Me.MenuItem4.Visible = False
		'
		'mnuFileSave
		'
		Me.mnuFileSave.Index = 2
		Me.mnuFileSave.Text = "Save"
		'
		'mnuSaveAs
		'
		Me.mnuSaveAs.Index = 3
		Me.mnuSaveAs.Text = "Save As..."
		'
		'mnuFileUpload
		'
		Me.mnuFileUpload.Index = 4
		Me.mnuFileUpload.Text = "Upload..."
		Me.mnuFileUpload.Visible = False
		'
		'MenuItem7
		'
		Me.MenuItem7.Index = 5
		Me.MenuItem7.Text = "-"
		'
		'mnuFilePrint
		'
		Me.mnuFilePrint.Index = 6
		Me.mnuFilePrint.Text = "Print..."
		'
		'mnuFilePrintPreview
		'
		Me.mnuFilePrintPreview.Index = 7
		Me.mnuFilePrintPreview.Text = "Print Preview..."
		Me.mnuFilePrintPreview.Visible = False
		'
		'MenuItem10
		'
		Me.MenuItem10.Index = 8
		Me.MenuItem10.Text = "-"
		'
		'mnuExit
		'
		Me.mnuExit.Index = 9
		Me.mnuExit.Text = "Exit"
		'
		'MenuItem12
		'
		Me.MenuItem12.Index = 1
		Me.MenuItem12.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem13, Me.MenuItem14, Me.MenuItem16, Me.MenuItem17, Me.MenuItem18})
		Me.MenuItem12.Text = "Edit"
		'
		'MenuItem13
		'
		Me.MenuItem13.Enabled = False
		Me.MenuItem13.Index = 0
		Me.MenuItem13.Text = "Undo"
		'
		'MenuItem14
		'
		Me.MenuItem14.Index = 1
		Me.MenuItem14.Text = "-"
		'
		'MenuItem16
		'
		Me.MenuItem16.Index = 2
		Me.MenuItem16.Text = "Copy"
		'
		'MenuItem17
		'
		Me.MenuItem17.Index = 3
		Me.MenuItem17.Text = "Paste"
		'
		'MenuItem18
		'
		Me.MenuItem18.Index = 4
		Me.MenuItem18.Text = "Delete"
		'
		'MenuItem11
		'
		Me.MenuItem11.Index = 2
		Me.MenuItem11.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuInsertPicture, Me.mnuInsertShape, Me.mnuInsertText, Me.mnuInsertContact, Me.mnuInsertScreen})
		Me.MenuItem11.Text = "Insert"
		'
		'mnuInsertPicture
		'
		Me.mnuInsertPicture.Index = 0
		Me.mnuInsertPicture.Text = "Picture"
		'
		'mnuInsertShape
		'
		Me.mnuInsertShape.Index = 1
		Me.mnuInsertShape.Text = "Shape"
		'
		'mnuInsertText
		'
		Me.mnuInsertText.Index = 2
		Me.mnuInsertText.Text = "Text"
		'
		'mnuInsertContact
		'
		Me.mnuInsertContact.Index = 3
		Me.mnuInsertContact.Text = "Contact Template"
		Me.mnuInsertContact.Visible = False
		'
		'mnuInsertScreen
		'
		Me.mnuInsertScreen.Index = 4
		Me.mnuInsertScreen.Text = "Screen"
		'
		'mnuEffect
		'
		Me.mnuEffect.Index = 3
		Me.mnuEffect.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEffectBlur, Me.mnuEffectDesaturate, Me.mnuEffectEmboss, Me.mnuEffectFrostGlass, Me.mnuEffectInvert, Me.mnuEffectPainting})
		Me.mnuEffect.Text = "Effect"
		Me.mnuEffect.Visible = False
		'
		'mnuEffectBlur
		'
		Me.mnuEffectBlur.Index = 0
		Me.mnuEffectBlur.Text = "Blur"
		'
		'mnuEffectDesaturate
		'
		Me.mnuEffectDesaturate.Index = 1
		Me.mnuEffectDesaturate.Text = "Desaturate"
		'
		'mnuEffectEmboss
		'
		Me.mnuEffectEmboss.Index = 2
		Me.mnuEffectEmboss.Text = "Emboss"
		'
		'mnuEffectFrostGlass
		'
		Me.mnuEffectFrostGlass.Index = 3
		Me.mnuEffectFrostGlass.Text = "Frost Glass"
		'
		'mnuEffectInvert
		'
		Me.mnuEffectInvert.Index = 4
		Me.mnuEffectInvert.Text = "Invert"
		'
		'mnuEffectPainting
		'
		Me.mnuEffectPainting.Index = 5
		Me.mnuEffectPainting.Text = "Oil Painting"
		'
		'MenuItem20
		'
		Me.MenuItem20.Index = 4
		Me.MenuItem20.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuManageAccount, Me.mnuToolsContacts, Me.mnuDownloadShapes})
		Me.MenuItem20.Text = "Tools"
		Me.MenuItem20.Visible = False
		'
		'mnuManageAccount
		'
		Me.mnuManageAccount.Index = 0
		Me.mnuManageAccount.Text = "Manage EasyCard Account"
		'
		'mnuToolsContacts
		'
		Me.mnuToolsContacts.Index = 1
		Me.mnuToolsContacts.Text = "Manage Contact..."
		'
		'mnuDownloadShapes
		'
		Me.mnuDownloadShapes.Index = 2
		Me.mnuDownloadShapes.Text = "Download Shapes..."
		'
		'mnuHelpAbout
		'
		Me.mnuHelpAbout.Index = 5
		Me.mnuHelpAbout.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem30})
		Me.mnuHelpAbout.Text = "Help"
		'
		'MenuItem30
		'
		Me.MenuItem30.Index = 0
		Me.MenuItem30.Text = "About"
		'
		'propCard
		'
		Me.propCard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.propCard.HelpVisible = False
		Me.propCard.LineColor = System.Drawing.SystemColors.ScrollBar
		Me.propCard.Location = New System.Drawing.Point(446, 215)
		Me.propCard.Name = "propCard"
		Me.propCard.Size = New System.Drawing.Size(336, 156)
		Me.propCard.TabIndex = 7
		Me.propCard.ToolbarVisible = False
		'
		'ToolBar1
		'
		Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		Me.ToolBar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.barSave, Me.barSearch, Me.barSep, Me.barCopy, Me.barPaste, Me.barDelete, Me.bar, Me.barSelect, Me.barPic, Me.barShape, Me.barText, Me.barContact, Me.ToolBarButton1, Me.barAirbrush})
		Me.ToolBar1.DropDownArrows = True
		Me.ToolBar1.ImageList = Me.ImageList1
		Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
		Me.ToolBar1.Name = "ToolBar1"
		Me.ToolBar1.ShowToolTips = True
		Me.ToolBar1.Size = New System.Drawing.Size(839, 29)
		Me.ToolBar1.TabIndex = 10
		'
		'barSave
		'
		Me.barSave.ImageIndex = 0
		Me.barSave.Name = "barSave"
		Me.barSave.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
		Me.barSave.ToolTipText = "Save to disk"
		'
		'barSearch
		'
		Me.barSearch.ImageIndex = 1
		Me.barSearch.Name = "barSearch"
		Me.barSearch.ToolTipText = "Search local or web cards"
		'
		'barSep
		'
		Me.barSep.Name = "barSep"
		Me.barSep.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'barCopy
		'
		Me.barCopy.ImageIndex = 2
		Me.barCopy.Name = "barCopy"
		Me.barCopy.ToolTipText = "Copy"
		'
		'barPaste
		'
		Me.barPaste.ImageIndex = 4
		Me.barPaste.Name = "barPaste"
		Me.barPaste.ToolTipText = "Paste"
		'
		'barDelete
		'
		Me.barDelete.ImageIndex = 3
		Me.barDelete.Name = "barDelete"
		Me.barDelete.ToolTipText = "Delete"
		'
		'bar
		'
		Me.bar.Name = "bar"
		Me.bar.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'barSelect
		'
		Me.barSelect.ImageIndex = 8
		Me.barSelect.Name = "barSelect"
		Me.barSelect.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
		Me.barSelect.ToolTipText = "Select"
		Me.barSelect.Visible = False
		'
		'barPic
		'
		Me.barPic.ImageIndex = 5
		Me.barPic.Name = "barPic"
		Me.barPic.Pushed = True
		Me.barPic.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
		Me.barPic.ToolTipText = "Draw picture"
		'
		'barShape
		'
		Me.barShape.ImageIndex = 6
		Me.barShape.Name = "barShape"
		Me.barShape.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
		Me.barShape.ToolTipText = "Draw shape"
		'
		'barText
		'
		Me.barText.ImageIndex = 11
		Me.barText.Name = "barText"
		Me.barText.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
		Me.barText.ToolTipText = "Draw text"
		'
		'barContact
		'
		Me.barContact.ImageIndex = 10
		Me.barContact.Name = "barContact"
		Me.barContact.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
		Me.barContact.ToolTipText = "Draw a contact template"
		Me.barContact.Visible = False
		'
		'ToolBarButton1
		'
		Me.ToolBarButton1.Name = "ToolBarButton1"
		Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'barAirbrush
		'
		Me.barAirbrush.ImageKey = "airbrush"
		Me.barAirbrush.Name = "barAirbrush"
		Me.barAirbrush.ToolTipText = "Make transparent"
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.ImageList1.Images.SetKeyName(0, "")
		Me.ImageList1.Images.SetKeyName(1, "")
		Me.ImageList1.Images.SetKeyName(2, "")
		Me.ImageList1.Images.SetKeyName(3, "")
		Me.ImageList1.Images.SetKeyName(4, "")
		Me.ImageList1.Images.SetKeyName(5, "")
		Me.ImageList1.Images.SetKeyName(6, "")
		Me.ImageList1.Images.SetKeyName(7, "")
		Me.ImageList1.Images.SetKeyName(8, "")
		Me.ImageList1.Images.SetKeyName(9, "")
		Me.ImageList1.Images.SetKeyName(10, "")
		Me.ImageList1.Images.SetKeyName(11, "")
		Me.ImageList1.Images.SetKeyName(12, "airbrush")
		'
		'StatusBar1
		'
		Me.StatusBar1.Location = New System.Drawing.Point(0, 291)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.panelStatus, Me.panelPosition, Me.StatusBarPanel1})
		Me.StatusBar1.ShowPanels = True
		Me.StatusBar1.Size = New System.Drawing.Size(839, 19)
		Me.StatusBar1.TabIndex = 11
		'
		'panelStatus
		'
		Me.panelStatus.Name = "panelStatus"
		Me.panelStatus.Width = 500
		'
		'panelPosition
		'
		Me.panelPosition.Name = "panelPosition"
		'
		'StatusBarPanel1
		'
		Me.StatusBarPanel1.Name = "StatusBarPanel1"
		Me.StatusBarPanel1.Width = 800
		'
		'WebBrowser1
		'
		Me.WebBrowser1.AllowWebBrowserDrop = False
		Me.WebBrowser1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
		Me.WebBrowser1.Location = New System.Drawing.Point(446, 72)
		Me.WebBrowser1.Margin = New System.Windows.Forms.Padding(0)
		Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
		Me.WebBrowser1.Name = "WebBrowser1"
		Me.WebBrowser1.ScrollBarsEnabled = False
		Me.WebBrowser1.Size = New System.Drawing.Size(336, 137)
		Me.WebBrowser1.TabIndex = 12
		Me.WebBrowser1.Url = New System.Uri("http://www.greetingstudio.example/About.htm", System.UriKind.Absolute)
		Me.WebBrowser1.WebBrowserShortcutsEnabled = False
		'
		'PictureBox1
		'
		Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
		Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
		Me.PictureBox1.Location = New System.Drawing.Point(446, 72)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(336, 137)
		Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.PictureBox1.TabIndex = 13
		Me.PictureBox1.TabStop = False
		'
		'Timer1
		'
		Me.Timer1.Interval = 2000
		'
		'CardCanvas1
		'
		Me.CardCanvas1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CardCanvas1.AutoScroll = True
		Me.CardCanvas1.Cursor = System.Windows.Forms.Cursors.Arrow
		Me.CardCanvas1.DrawMode = MyCardDesigner.CardCanvas.enumDrawMode.Draw
		Me.CardCanvas1.Location = New System.Drawing.Point(0, 69)
		Me.CardCanvas1.Name = "CardCanvas1"
		Me.CardCanvas1.ObjectType = MyCardDesigner.CardCanvas.enumObjectType.Image
		Me.CardCanvas1.Selection = Nothing
		Me.CardCanvas1.Size = New System.Drawing.Size(440, 290)
		Me.CardCanvas1.TabIndex = 9
		'
		'Form1
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.AutoScroll = True
		Me.ClientSize = New System.Drawing.Size(839, 310)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.ToolBar1)
		Me.Controls.Add(Me.propCard)
		Me.Controls.Add(Me.CardCanvas1)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.WebBrowser1)
		Me.Menu = Me.MainMenu1
		Me.Name = "Form1"
		Me.Text = "FenreLor Card Designer"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		CType(Me.panelStatus, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.panelPosition, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

#End Region

End Class
