''' <summary>
''' Exercises the main window's commands end to end on a live form started by OnMainForm: import and
''' export, word counts, the writing log, packing, backup and restore, licence and about, looks,
''' full screen and spelling. Modal windows are answered with Answer set up before the click that
''' opens them, and windows shown without blocking are picked up with OpenForm. The backup test also
''' calls shared procedures outside the form, after it has closed, and checks the database through
''' the shared Conn.
''' </summary>
Public Class CommandTests

    <Fact>
    Public Sub TextAndRtfFilesAreImportedAndRtfExportedAndReadBack()
        OnMainForm(
            Sub(form)
                ' The files are written to the temp folder under fixed names, so every run
                ' overwrites those of the last.
                Dim folder As String = IO.Path.GetTempPath()
                IO.File.WriteAllText(IO.Path.Combine(folder, "in.txt"), "plain 文本")
                form.ImportDocument(IO.Path.Combine(folder, "in.txt"), DevExpress.XtraRichEdit.DocumentFormat.PlainText)
                Assert.Equal("plain 文本", form.RTB.Text)
                IO.File.WriteAllText(IO.Path.Combine(folder, "in.rtf"), "{\rtf1\ansi\ansicpg936{\fonttbl{\f0 SimSun;}}\f0 rich {\b bold} \'d6\'d0\'ce\'c4\par}")
                ' Resetting Changed makes the next assertion show that the import itself marks the
                ' text as changed.
                form.Changed = False
                form.ImportDocument(IO.Path.Combine(folder, "in.rtf"), DevExpress.XtraRichEdit.DocumentFormat.Rtf)
                Assert.True(form.Changed)
                Assert.Equal("rich bold 中文" & vbLf, form.RTB.Text)
                ' Saving, clearing and importing again must give back exactly the text of the
                ' first RTF import, paragraph end included.
                form.RTB.SaveDocument(IO.Path.Combine(folder, "out.rtf"), DevExpress.XtraRichEdit.DocumentFormat.Rtf)
                form.RTB.Text = ""
                form.ImportDocument(IO.Path.Combine(folder, "out.rtf"), DevExpress.XtraRichEdit.DocumentFormat.Rtf)
                Assert.Equal("rich bold 中文" & vbLf, form.RTB.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub CountsOfMixedTextShowInTheStatusBarAndInAMessageThatClosesItself()
        ' WordCount and CharCount read the shared str and set the shared WrdCnt, ChrCnt and
        ' strChar, so these checks need no window.
        str = "Hello world, 你好世界。、　《书》 abc123" & vbLf & "x"
        WordCount()
        CharCount()
        Assert.Equal(9, WrdCnt)
        Assert.Equal(27, ChrCnt)
        Assert.Equal("31", strChar)
        OnMainForm(
            Sub(form)
                form.RTB.Text = "two words" & vbLf & "三"
                ' The status bar follows each text change: "two", "words" and "三" give 3 words,
                ' and the one line feed gives 2 lines.
                Assert.Equal("字数: 3", form.SelWord.Caption)
                Assert.Equal("行数: 2", form.SelCount.Caption)
                form.BtnWords.PerformClick()
                Dim message As FrmMsg = OpenForm(Of FrmMsg)()
                Assert.Contains("3", message.Controls.OfType(Of DevExpress.XtraEditors.TextEdit)().Single().Text)
                ' The message must close itself; WaitFor fails the test after 15 seconds.
                WaitFor(Function() message.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheWordsWrittenAreLoggedAndListedNewestFirst()
        OnMainForm(
            Sub(form)
                openWrdCnt = 10
                WrdCnt = 17
                ' The log entry is the words written since opening: 17 − 10 = 7, which the list
                ' must show in its second column of the newest row.
                form.LogDetails()
                form.BtnLog.PerformClick()
                Dim list As ListView = OpenForm(Of FrmLog)().Controls.OfType(Of ListView)().Single()
                Assert.Equal("7", list.Items(0).SubItems(1).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub PackingReportsProgressToTheEndAndABackupIsRestored()
        OnMainForm(
            Sub(form)
                form.BtnOptimize.PerformClick()
                ' Packing runs in the background: the button is disabled at once and enabled again
                ' only when the work ends, with the progress bar at 100.
                Assert.False(form.BtnOptimize.Enabled)
                WaitFor(Function() form.BtnOptimize.Enabled)
                Assert.Equal(100, CInt(form.ProgressBar.EditValue))
            End Sub)
        nPath = ""
        CopyFolder()
        Dim backups As Integer = fNum
        ' The database backup is expected next to the tree backup, under the same name with
        ' "Books" replaced by "DBDocuments" and ".xml" by the database file's extension.
        Myfile = nFile.Replace("Books", "DBDocuments").Replace(".xml", IO.Path.GetExtension(dbPath))
        Assert.Contains(Myfile, files)
        Using cmd As New VistaDB.Provider.VistaDBCommand("INSERT INTO " & TipTable & " (TipText) VALUES (@text)", Conn)
            cmd.Parameters.AddWithValue("@text", "after the backup")
            cmd.ExecuteNonQuery()
        End Using
        ' A row added after the backup must vanish on restore, which shows that the database was
        ' replaced by the backup.
        RestoreDatabase()
        Using cmd As New VistaDB.Provider.VistaDBCommand("SELECT COUNT(*) FROM " & TipTable & " WHERE TipText = @text", Conn)
            cmd.Parameters.AddWithValue("@text", "after the backup")
            Assert.Equal(0L, CLng(cmd.ExecuteScalar()))
        End Using
        DeleteDatabase()
        ' Deleting removes exactly one backup from the count taken after the copy.
        Assert.Equal(backups - 1, fNum)
    End Sub

    <Fact>
    Public Sub TheLicenceIsRefusedAndAboutShowsTheProduct()
        OnMainForm(
            Sub(form)
                form.BtnLicense.PerformClick()
                Assert.False(form.Reged)
                Assert.Contains("未注册", OpenForm(Of FrmMsg)().Controls.OfType(Of DevExpress.XtraEditors.TextEdit)().Single().Text)
                ' The about window is modal, so its answer is set up first; the texts of its
                ' controls are collected before it closes.
                Dim about As List(Of String) = Answer("FrmAbout", DialogResult.Cancel)
                form.BtnAbout.PerformClick()
                Assert.Contains(about, Function(text) text.EndsWith(": DBDocuments"))
            End Sub)
    End Sub

    <Fact>
    Public Sub LooksAreWrittenOnCloseAndReadOnStart()
        OnMainForm(
            Sub(form)
                form.CbRibbonStyle.EditValue = "MacOffice"
                ' The third item of the first gallery group is expected to be the skin at index 2
                ' in SkinManager's list.
                form.rgbISkins.PerformGalleryItemClick(form.rgbISkins.Gallery.Groups(0).Items(2))
            End Sub)
        ' The settings are written when the first window closes; Reload reads them back from disk
        ' before the check, and the second start must apply the ribbon style.
        Global.DBDocuments.My.MySettings.Default.Reload()
        Assert.Equal("MacOffice", Global.DBDocuments.My.MySettings.Default.RibbonStyle)
        Assert.Equal(DevExpress.Skins.SkinManager.Default.Skins(2).SkinName, Global.DBDocuments.My.MySettings.Default.SkinName)
        OnMainForm(Sub(form) Assert.Equal(DevExpress.XtraBars.Ribbon.RibbonControlStyle.MacOffice, form.RibbonControl.RibbonStyle))
    End Sub

    <Fact>
    Public Sub FullScreenTakesTheScreenAndGivesItBack()
        OnMainForm(
            Sub(form)
                Dim fullScreen As DevExpress.XtraBars.BarCheckItem = Part(Of DevExpress.XtraBars.BarCheckItem)(form, "barCheckItem1")
                fullScreen.Checked = True
                Assert.Equal(FormBorderStyle.None, form.FormBorderStyle)
                fullScreen.Checked = False
                Assert.Equal(FormBorderStyle.Sizable, form.FormBorderStyle)
            End Sub)
    End Sub

    <Fact>
    Public Sub TheEditorsMisspellingsAreMarkedAndShownInTheDialog()
        OnMainForm(
            Sub(form)
                form.RTB.Text = "hello wrld"
                Dim checker As DevExpress.XtraSpellChecker.SpellChecker = Part(Of DevExpress.XtraSpellChecker.SpellChecker)(form, "SpellChecker1")
                ' The checker marks errors in the background, so the test waits for the single
                ' misspelled word.
                WaitFor(Function() checker.Manager.Errors.Length = 1)
                Assert.Equal("wrld", checker.Manager.Errors(0).WrongWord)
                ' Putting the caret at the start makes the dialog check the text from its
                ' beginning.
                form.RTB.Select(0, 0)
                Dim dialog As List(Of String) = Answer("SpellingForm", DialogResult.Cancel)
                form.CheckSpellingItem1.PerformClick()
                Assert.Contains("wrld", dialog)
            End Sub)
    End Sub

End Class
