''' <summary>
''' The dialogs and windows that Form1's menus open: About, Manage Contact and the screen capture.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' Runs in_action on the dialog of type T as soon as the modal loop that in_open starts is
    ''' running.
    ''' </summary>
    Private Sub WithDialog(Of T As Form)(ByVal in_open As MenuItem, ByVal in_action As Action(Of T))
        ' A Windows Forms timer ticks on the UI thread, so its Tick still runs while PerformClick
        ' below is blocked in the dialog's modal loop.
        Dim timer As New Timer()
        timer.Interval = 50
        AddHandler timer.Tick, Sub()
                                   ' Each tick scans the open forms for a visible T. Until the
                                   ' dialog shows, nothing matches and the tick just returns.
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is T AndAlso f.Visible Then
                                           ' Stopping before the action means it runs once, even
                                           ' if it pumps messages or outlasts the 50 ms interval.
                                           timer.Stop()
                                           ' The action must close the dialog, or PerformClick
                                           ' never returns and the test hangs.
                                           in_action(CType(f, T))
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
        in_open.PerformClick()
        ' This is reached when the modal loop ends. Disposing also stops the timer if no T was
        ' ever shown.
        timer.Dispose()
    End Sub

    <Fact>
    Sub HelpAboutOpensTheAboutBox()
        Dim form As Form1 = ShowForm1()
        Try
            Dim shown As AboutBox1 = Nothing
            ' MenuItem30 is expected to open AboutBox1 modally. The OK button closes it, so it is
            ' no longer visible afterwards.
            WithDialog(Of AboutBox1)(form.MenuItem30, Sub(box)
                                                          shown = box
                                                          box.btnOK.PerformClick()
                                                      End Sub)
            Assert.NotNull(shown)
            Assert.StartsWith("Version ", shown.lblVersion.Text)
            Assert.False(shown.Visible)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub ManageContactWritesTheEntriesAndRemoveTakesOneOut()
        ' The contacts file sits beside the program. Deleting it first makes the dialog start
        ' without entries.
        Dim file As String = IO.Path.Combine(Application.StartupPath, "Contacts.dat")
        IO.File.Delete(file)
        Dim form As Form1 = ShowForm1()
        Try
            WithDialog(Of frmContact)(form.mnuToolsContacts, Sub(dialog)
                                                                 ' Each btnNew starts an entry that the following
                                                                 ' text edits fill in, so two rounds give two
                                                                 ' contacts.
                                                                 dialog.btnNew.PerformClick()
                                                                 dialog.txtFirst.Text = "Ann"
                                                                 dialog.txtLast.Text = "Lee"
                                                                 dialog.btnNew.PerformClick()
                                                                 dialog.txtFirst.Text = "Bob"
                                                                 dialog.txtLast.Text = "Ray"
                                                                 dialog.btnOK.PerformClick()
                                                             End Sub)
            Assert.True(IO.File.Exists(file))
            Dim names As New ArrayList()
            For Each c As Contact In New Contacts().ContactList
                names.Add(c.ToString())
            Next
            ' The file's entry order is not checked, hence the sort. ToString gives the last name,
            ' a comma, then the first name.
            names.Sort()
            Assert.Equal(New Object() {"Lee,Ann", "Ray,Bob"}, names.ToArray())

            WithDialog(Of frmContact)(form.mnuToolsContacts, Sub(dialog)
                                                                 ' The asserts require index 0 to be Ann, so only Bob
                                                                 ' is left saved.
                                                                 dialog.lstContact.SelectedIndex = 0
                                                                 dialog.btnRemove.PerformClick()
                                                                 dialog.btnOK.PerformClick()
                                                             End Sub)
            Dim left As ArrayList = New Contacts().ContactList
            Assert.Equal(1, left.Count)
            Assert.Equal("Ray,Bob", left(0).ToString())

            ' Bob is renamed to the name a new entry shows; the edits after that stay his.
            WithDialog(Of frmContact)(form.mnuToolsContacts, Sub(dialog)
                                                                 dialog.btnNew.PerformClick()
                                                                 dialog.lstContact.SelectedIndex = 1
                                                                 dialog.txtMiddle.Text = "M"
                                                                 dialog.txtLast.Text = "Doe"
                                                                 dialog.txtFirst.Text = "John"
                                                                 dialog.txtAddress.Text = "Here"
                                                                 dialog.btnOK.PerformClick()
                                                             End Sub)
            For Each c As Contact In New Contacts().ContactList
                ' For every saved entry, Middle is "M" exactly when Address is "Here". So the
                ' edits made before and after the name change land on one entry.
                Assert.Equal(c.Middle = "M", c.Address = "Here")
            Next

            IO.File.Delete(file)
            ' A folder with the file's name makes the write in Save throw.
            IO.Directory.CreateDirectory(file)
            Assert.ThrowsAny(Of Exception)(Sub() Call New Contacts().Save())
        Finally
            form.Close()
            ' The folder is removed if it is still there, and then the file, so the path is left
            ' empty for the next run.
            If IO.Directory.Exists(file) Then IO.Directory.Delete(file)
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Sub CaptureReadsTheScreenAndForm2InsertsItAsAPicture()
        Dim red As New Form()
        red.FormBorderStyle = FormBorderStyle.None
        red.StartPosition = FormStartPosition.Manual
        ' A red, borderless, topmost form covering (300, 300) to (420, 420) puts a known colour on
        ' the screen.
        red.Bounds = New Rectangle(300, 300, 120, 120)
        red.BackColor = Color.Red
        red.TopMost = True
        Dim form As Form1 = ShowForm1()
        Try
            red.Show()
            red.Refresh()
            Application.DoEvents()
            ' The 50 by 40 region from (310, 320) lies wholly inside the red form, so both corner
            ' pixels are red.
            Dim shot As Bitmap = New ScreenShot.ScreenCapture().CaptureDeskTopRectangle(New Rectangle(310, 320, 50, 40), 50, 40)
            Assert.Equal(New Size(50, 40), shot.Size)
            Assert.Equal(Color.Red.ToArgb(), shot.GetPixel(0, 0).ToArgb())
            Assert.Equal(Color.Red.ToArgb(), shot.GetPixel(49, 39).ToArgb())

            ' Form2 opens without blocking, so the test can find it among the open forms.
            form.mnuInsertScreen.PerformClick()
            Dim capture As Form2 = Nothing
            For Each f As Form In Application.OpenForms
                If TypeOf f Is Form2 Then capture = f
            Next
            capture.Location = New Point(310, 310)
            Application.DoEvents()
            capture.CaptureMode = True
            Mouse(capture, "MouseDown", 5, 5)
            Mouse(capture, "MouseMove", 45, 35)
            ' A drag from (5, 5) to (45, 35) on Form2 gives a 40 by 30 region over the red form.
            Mouse(capture, "MouseUp", 45, 35)
            Application.DoEvents()
            capture.ToolStripMenuCapture.PerformClick()

            Dim picture As Bitmap = CType(form.CardCanvas1.Selection, CardImage).Picture
            Assert.Equal(New Size(40, 30), picture.Size)
            Assert.Equal(Color.Red.ToArgb(), picture.GetPixel(10, 10).ToArgb())

            ' The same region dragged up and to the left from its far corner.
            capture.Location = New Point(350, 340)
            Application.DoEvents()
            capture.CaptureMode = True
            Mouse(capture, "MouseDown", 5, 5)
            ' With the form at (350, 340), the press and release are at form offsets that match
            ' screen points 355, 345 and 315, 315. These are the first region's corners in
            ' reverse, since the first drag ran from 315, 315 to 355, 345.
            Mouse(capture, "MouseMove", -35, -25)
            Mouse(capture, "MouseUp", -35, -25)
            capture.ContextMenuStrip.Close()
            Application.DoEvents()
            capture.ToolStripMenuCapture.PerformClick()
            picture = CType(form.CardCanvas1.Selection, CardImage).Picture
            Assert.Equal(New Size(40, 30), picture.Size)
            ' The reversed drag still gives 40 by 30, and its far pixel (35, 25) falls on red.
            Assert.Equal(Color.Red.ToArgb(), picture.GetPixel(35, 25).ToArgb())
            capture.Close()
        Finally
            red.Close()
            form.Close()
        End Try
    End Sub
End Class
