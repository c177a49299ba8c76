' Hosts the card designer's main window, passing menu, toolbar, timer and print events to
' CardCanvas1, which holds the card and its objects. The propCard property grid shows the selected
' object, or the card itself when nothing is selected. Printing is a two-page job whose position
' is kept in m_pageNum and reset by mnuFilePrint_Click before each run: the outside first, then
' the inside. A one-shot timer tests after load whether a fixed web page can be downloaded, and
' PictureBox1 is shown only when that fails. Captured screen images come back from Form2 through
' its InsertImage event.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO

Public Class Form1

	Dim m_select As Boolean
	Dim m_startX As Single = -1
	Dim m_startY As Single = -1
	Dim m_endX As Single
	Dim m_endY As Single
	Dim m_eraser As Pen
	Dim m_drawPen As Pen
	''' <summary>
	''' Pages printed so far in the current print job. PrintPage reads it to choose the card side
	''' and needs it to start at 0.
	''' </summary>
	Dim m_pageNum As Integer

	Private Declare Ansi Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpSFlags As Long, ByVal dwReserved As Long) As Long

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' The connectivity test runs on the timer's first tick, after Load returns, rather than
		' inside Load.
		CardCanvas1.Refresh()
		Timer1.Enabled = True

	End Sub

	''' <summary>
	''' DownloadString is synchronous, so the UI thread waits until the download completes or
	''' throws. A non-empty reply hides PictureBox1, any exception shows it, and an empty reply
	''' leaves it as it was.
	''' </summary>
	Private Sub TestInternet()
		Try
			Dim myWebClient As System.Net.WebClient = New System.Net.WebClient
			Dim myContents As String = myWebClient.DownloadString("http://www.google.com/")

			If myContents <> "" Then
				PictureBox1.Visible = False
			End If
		Catch Excpt As Exception
			PictureBox1.Visible = True
		End Try

	End Sub

	Private Sub CardCanvas1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CardCanvas1.Load
		' Until a selection event arrives, the grid edits the card as a whole.
		propCard.SelectedObject = CardCanvas1.Card
	End Sub

	Private Sub CardCanvas1_SelectionChaned() Handles CardCanvas1.SelectionChaned
		' When the selection is cleared, the grid falls back to the card, so it always has an
		' object to show.
		If Not CardCanvas1.Selection Is Nothing Then
			propCard.SelectedObject = CardCanvas1.Selection
		Else
			propCard.SelectedObject = CardCanvas1.Card
		End If
	End Sub

	''' <summary>
	''' Runs once per page. With m_pageNum 0 it prints the outside and sets HasMorePages so the
	''' event fires again. With 1 it prints the inside and ends the job, and the count becomes 2.
	''' PaperSize is in hundredths of an inch, so 500 by 400 is a 5 by 4 inch card, set on each
	''' page.
	''' </summary>
	Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
		If m_pageNum = 0 Then
			e.PageSettings.PaperSize = New System.Drawing.Printing.PaperSize("Card", 500, 400)
			CardCanvas1.Print(e.Graphics, CardCard.CardSide.Outside)
			e.HasMorePages = True
		Else
			e.PageSettings.PaperSize = New System.Drawing.Printing.PaperSize("Card", 500, 400)
			CardCanvas1.Print(e.Graphics, CardCard.CardSide.Inside)
			e.HasMorePages = False
		End If
		m_pageNum = m_pageNum + 1
	End Sub

	Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click

	End Sub

	Private Sub CardCanvas1_CursorPosition(ByVal x As Integer, ByVal y As Integer) Handles CardCanvas1.CursorPosition
		panelPosition.Text = "x=" & x & ", y=" & y
	End Sub

	Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
		Me.Close()
	End Sub

	Private Sub mnuToolsContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsContacts.Click
		Dim myForm As frmContact = New frmContact
		' Each opening gets a new Contacts instance.
		myForm.Contacts = New Contacts
		myForm.ShowDialog()
	End Sub

	Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
		' Every button is released first. Only the mode cases below push the clicked button again,
		' so one mode button stays down and action buttons such as Copy stay up.
		Dim bar As ToolBarButton
		For Each bar In ToolBar1.Buttons
			bar.Pushed = False
		Next bar

		' Dispatch goes by position in ToolBar1.Buttons, separators included. Adding or reordering
		' buttons shifts every case below.
		Select Case ToolBar1.Buttons.IndexOf(e.Button)
			Case 0
				' save to disk, as Card > Save does
				mnuFileSave.PerformClick()
			Case 1
				' search

			Case 2
				' separator

			Case 3
				' Copy
				CardCanvas1.Copy()
			Case 4
				' Paste
				CardCanvas1.Paste()
			Case 5
				' delete
				CardCanvas1.Delete()
			Case 6
				' Separator
			Case 7
				' select
				CardCanvas1.ObjectType = CardCanvas.enumObjectType.Select
				CardCanvas1.DrawMode = CardCanvas.enumDrawMode.Select
				e.Button.Pushed = True
			Case 8
				' image
				CardCanvas1.ObjectType = CardCanvas.enumObjectType.Image
				CardCanvas1.DrawMode = CardCanvas.enumDrawMode.Draw
				e.Button.Pushed = True
			Case 9
				' draw shape mode
				CardCanvas1.ObjectType = CardCanvas.enumObjectType.Shape
				CardCanvas1.DrawMode = CardCanvas.enumDrawMode.Draw
				e.Button.Pushed = True
			Case 10
				' draw text mode
				CardCanvas1.ObjectType = CardCanvas.enumObjectType.Text
				CardCanvas1.DrawMode = CardCanvas.enumDrawMode.Draw
				e.Button.Pushed = True
			Case 11
				' draw contact mode
				CardCanvas1.ObjectType = CardCanvas.enumObjectType.Contact
				e.Button.Pushed = True
			Case 13
				' airbrush
				CardCanvas1.DrawMode = CardCanvas.enumDrawMode.Airbrush
				e.Button.Pushed = True
		End Select
	End Sub

	Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click
		' A card that could not be written is reported, not taken as saved.
		Try
			CardCanvas1.Save()
		Catch x As Exception
			MessageBox.Show(x.Message)
		End Try

	End Sub

	Private Sub mnuOpenLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenLocal.Click
		' load the file
		If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Return
		Dim myfile As String = OpenFileDialog1.FileName()
		If myfile <> "" Then
			CardCanvas1.LoadFile(myfile)
		End If

	End Sub

	Private Sub mnuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
		If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Return
		' A failed write is reported in a message box, and the canvas keeps its current state.
		Dim myfile As String = SaveFileDialog1.FileName()
		If myfile <> "" Then
			Try
				CardCanvas1.Save(myfile)
			Catch x As Exception
				MessageBox.Show(x.Message)
			End Try
		End If

	End Sub

	Private Sub WebBrowser1_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
		' Keeps the embedded browser on its about page. Any other http or https page it reaches is
		' opened in the default browser, and then the control navigates back. That navigation
		' raises Navigated again with the about URL, which fails this test and ends the cycle.
		' Other schemes are not launched but are still sent back.
		If e.Url.AbsoluteUri <> "http://www.greetingstudio.example/About.htm" Then
			If e.Url.IsAbsoluteUri AndAlso (e.Url.Scheme = Uri.UriSchemeHttp OrElse e.Url.Scheme = Uri.UriSchemeHttps) Then
				System.Diagnostics.Process.Start(e.Url.AbsoluteUri)
			End If
			WebBrowser1.Navigate("http://www.greetingstudio.example/About.htm")

		End If

	End Sub

	Private Sub mnuEffectBlur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEffectBlur.Click
		' The effect items act only when the selection is a CardImage. Any other selection, or
		' none, is ignored.
		If Not CardCanvas1.Selection Is Nothing AndAlso TypeOf CardCanvas1.Selection Is CardImage Then
			CType(CardCanvas1.Selection, CardImage).Effect = CardImage.Effects.Blur
		End If
	End Sub

	Private Sub mnuEffectDesaturate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEffectDesaturate.Click
		If Not CardCanvas1.Selection Is Nothing AndAlso TypeOf CardCanvas1.Selection Is CardImage Then
			CType(CardCanvas1.Selection, CardImage).Effect = CardImage.Effects.Desaturate
		End If
	End Sub

	Private Sub mnuEffectEmboss_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEffectEmboss.Click
		If Not CardCanvas1.Selection Is Nothing AndAlso TypeOf CardCanvas1.Selection Is CardImage Then
			CType(CardCanvas1.Selection, CardImage).Effect = CardImage.Effects.Emboss
		End If
	End Sub

	Private Sub mnuEffectFrostGlass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEffectFrostGlass.Click
		If Not CardCanvas1.Selection Is Nothing AndAlso TypeOf CardCanvas1.Selection Is CardImage Then
			CType(CardCanvas1.Selection, CardImage).Effect = CardImage.Effects.FrostedGlass
		End If
	End Sub

	Private Sub mnuEffectInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEffectInvert.Click
		If Not CardCanvas1.Selection Is Nothing AndAlso TypeOf CardCanvas1.Selection Is CardImage Then
			CType(CardCanvas1.Selection, CardImage).Effect = CardImage.Effects.Invert
		End If
	End Sub

	Private Sub mnuEffectPainting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEffectPainting.Click
		If Not CardCanvas1.Selection Is Nothing AndAlso TypeOf CardCanvas1.Selection Is CardImage Then
			CType(CardCanvas1.Selection, CardImage).Effect = CardImage.Effects.OilPainting
		End If
	End Sub

	Private Sub mnuInsertPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInsertPicture.Click
		CardCanvas1.AddObject(CardCanvas.enumObjectType.Image)
	End Sub

	Private Sub mnuInsertShape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInsertShape.Click
		CardCanvas1.AddObject(CardCanvas.enumObjectType.Shape)
	End Sub

	Private Sub mnuInsertText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInsertText.Click
		CardCanvas1.AddObject(CardCanvas.enumObjectType.Text)
	End Sub

	''' <summary>
	''' WithEvents lets CaptureForm_InsertImage receive images. Assigning a new Form2 moves the
	''' handler to it, so only the newest capture window can insert images.
	''' </summary>
	Private WithEvents CaptureForm As Form2
	Private Sub mnuInsertScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInsertScreen.Click
		CaptureForm = New Form2()
		CaptureForm.Show()
	End Sub

	Private Sub CaptureForm_InsertImage(ByVal in_image As System.Drawing.Image) Handles CaptureForm.InsertImage
		' The captured image goes through the canvas, which decides how it is placed on the card.
		CardCanvas1.AddImage(in_image)
	End Sub


	''' <summary>
	''' Entering Select mode releases the picture, shape, text and airbrush buttons. The other modes
	''' keep the button states that ToolBar1_ButtonClick set.
	''' </summary>
	Private Sub CardCanvas1_ModeChanged(ByVal in_mode As MyCardDesigner.CardCanvas.enumDrawMode) Handles CardCanvas1.ModeChanged
		Select Case in_mode
			Case CardCanvas.enumDrawMode.Draw
			Case CardCanvas.enumDrawMode.Select
				barPic.Pushed = False
				barShape.Pushed = False
				barText.Pushed = False
				barAirbrush.Pushed = False
			Case CardCanvas.enumDrawMode.Airbrush
		End Select
	End Sub

	''' <summary>
	''' Does the same as the toolbar's Copy button. Paste and Delete below likewise match their
	''' toolbar buttons.
	''' </summary>
	Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
		CardCanvas1.Copy()
	End Sub

	Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
		CardCanvas1.Paste()
	End Sub

	Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
		CardCanvas1.Delete()
	End Sub

	Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
		AboutBox1.ShowDialog()
	End Sub

	Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
		System.Diagnostics.Process.Start("http://www.greetingstudio.example/")

	End Sub

	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		TestInternet()
		' Disabling the timer after the first tick makes the connectivity test run once per
		' session.
		Timer1.Enabled = False
	End Sub

	Private Sub mnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click
		CardCanvas1.NewFile()

	End Sub

	Private Sub mnuFilePrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrint.Click
		' Vertical duplex puts the inside on the back of the outside sheet. Printers without
		' duplex print two separate pages.
		If PrintDocument1.PrinterSettings.CanDuplex = True Then
			PrintDocument1.PrinterSettings.Duplex = Printing.Duplex.Vertical
		End If

		' Without this reset, a second print would start with m_pageNum at 2. PrintPage would then
		' take the inside branch and print a single inside page.
		m_pageNum = 0
		PrintDocument1.Print()


	End Sub

End Class
