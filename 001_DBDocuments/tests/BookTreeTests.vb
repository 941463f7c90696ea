Imports System.Xml

''' <summary>
''' Drives the real main window through OnMainForm, reaching private parts by their field names with
''' Part so that the handlers run as they do for a user.
''' </summary>
Public Class BookTreeTests

    Private Shared Function Tree(ByVal form As MainForm) As TreeView
        Return Part(Of TreeView)(form, "treeView1")
    End Function

    Private Shared Sub Click(ByVal form As MainForm, ByVal item As String)
        Part(Of ToolStripMenuItem)(form, item).PerformClick()
    End Sub

    ''' <summary>
    ''' Renames through the menu and the tree's own label editor.
    ''' </summary>
    Private Shared Sub Rename(ByVal form As MainForm, ByVal node As TreeNode, ByVal label As String)
        Tree(form).SelectedNode = node
        Click(form, "重命名ToolStripMenuItem")
        ' Single fails the test unless exactly one TextBox child exists, which means the tree's
        ' label editor must be open after the menu click.
        Tree(form).Controls.OfType(Of TextBox)().Single().Text = label
        ' Passing False to EndEdit ends editing without cancelling, so the tree raises its
        ' after-label-edit event with the typed text.
        node.EndEdit(False)
    End Sub

    <Fact>
    Public Sub StartOpensOrCreatesTheDatabaseAndShowsTheDate()
        OnMainForm(
            Sub(form)
                Assert.True(IO.File.Exists(dbPath))
                ' The query names all three tables, so it throws, failing the test, if any of them
                ' was not created.
                Using cmd As New VistaDB.Provider.VistaDBCommand("SELECT COUNT(*) FROM " & DocTable & ", " & LogTable & ", " & TipTable, Conn)
                    cmd.ExecuteScalar()
                End Using
                Assert.StartsWith(Now.ToString("yyyy-MM-dd"), form.SelDate.Caption)
            End Sub)
    End Sub

    <Fact>
    Public Sub BookVolumeAndChapterAreAddedAndRenamedAndBadNamesRefused()
        OnMainForm(
            Sub(form)
                Click(form, "新建书籍ToolStripMenuItem")
                Dim book As TreeNode = Tree(form).SelectedNode
                Click(form, "新建分卷ToolStripMenuItem")
                Dim volume As TreeNode = Tree(form).SelectedNode
                Click(form, "新建章节ToolStripMenuItem")
                Dim chapter As TreeNode = Tree(form).SelectedNode
                ' Each new node is selected right after it is added, and the next one goes under
                ' it, giving levels 0, 1 and 2.
                Assert.Equal({0, 1, 2}, {book.Level, volume.Level, chapter.Level})

                Rename(form, chapter, "第一章 Start")
                ' A label of blanks must be refused, so the chapter keeps the name set just
                ' before.
                Rename(form, chapter, "  ")
                Assert.Equal("第一章 Start", chapter.Text)
                Assert.False(validateName("a/b"))
                Assert.False(validateName(""))

                ' Opening the chapter by double-click before the refresh lets the test check that
                ' publicNode is pointed at the rebuilt node, not the old one.
                Raise(form, "treeView1_NodeMouseDoubleClick", New TreeNodeMouseClickEventArgs(chapter, MouseButtons.Left, 2, 0, 0))
                form.刷新ToolStripMenuItem_Click(Nothing, EventArgs.Empty)
                ' Find searches every level by node Name (the key), and Single demands that the
                ' refresh left exactly one such node.
                Dim found As TreeNode = Tree(form).Nodes.Find(chapter.Name, True).Single()
                Assert.Same(found, form.publicNode)
                Assert.Equal("第一章 Start", found.Text)
                Assert.Equal(volume.Name, found.Parent.Name)
                Assert.Equal(book.Name, found.Parent.Parent.Name)
            End Sub)
    End Sub

    <Fact>
    Public Sub DeletingAVolumeRemovesItsChaptersAndTheirTexts()
        OnMainForm(
            Sub(form)
                ' Random 12-character keys keep this test's nodes apart from those of earlier runs
                ' in the same database.
                Dim book As String = MainForm.GenerateRandom(12), volume As String = MainForm.GenerateRandom(12), chapter As String = MainForm.GenerateRandom(12)
                ' Arguments are key, label, level and parent key; a book has no parent and passes
                ' an empty key.
                form.AddTreeLabel(book, "书", 0, "")
                form.AddTreeLabel(volume, "卷", 1, book)
                form.AddTreeLabel(chapter, "章", 2, volume)
                Raise(form, "treeView1_NodeMouseDoubleClick", New TreeNodeMouseClickEventArgs(Tree(form).SelectedNode, MouseButtons.Left, 2, 0, 0))
                form.RTB.Text = "text of the chapter"
                ' Saving first gives the chapter a stored text, so the delete below has a document
                ' row to remove.
                form.BtnSavetoDB.PerformClick()

                Tree(form).SelectedNode = Tree(form).Nodes.Find(volume, True).Single()
                ' Answer must be set up before the click, because the confirmation is modal and
                ' PerformClick does not return until a timer tick answers it.
                Answer("MessageBox", DialogResult.Yes)
                Click(form, "删除分卷ToolStripMenuItem")

                Assert.Empty(Tree(form).Nodes.Find(volume, True))
                Dim doc As New XmlDocument()
                ' The tree is stored in Books.xml beside the database file; the chapter's node
                ' must be gone and the book's kept.
                doc.Load(IO.Path.Combine(IO.Path.GetDirectoryName(dbPath), "Books.xml"))
                Assert.Null(doc.SelectSingleNode("//Node[@key='" & chapter & "']"))
                Assert.NotNull(doc.SelectSingleNode("//Node[@key='" & book & "']"))
                strDoc = chapter
                ' After the chapter's text is deleted, looking it up by its key must leave DocId
                ' at 0.
                GetDocument()
                Assert.Equal(0, DocId)
            End Sub)
    End Sub

    <Fact>
    Public Sub AChaptersTextIsSavedWhenAnotherOpensAndComesBackWithIt()
        OnMainForm(
            Sub(form)
                ' The chapters' keys are the book key with "A" or "B" in front, so they stay
                ' unique without two more random keys.
                Dim book As String = MainForm.GenerateRandom(12), volume As String = MainForm.GenerateRandom(12)
                form.AddTreeLabel(book, "书", 0, "")
                form.AddTreeLabel(volume, "卷", 1, book)
                form.AddTreeLabel("A" & book, "甲", 2, volume)
                Dim first As TreeNode = Tree(form).SelectedNode
                form.AddTreeLabel("B" & book, "乙", 2, volume)
                Dim second As TreeNode = Tree(form).SelectedNode

                Raise(form, "treeView1_NodeMouseDoubleClick", New TreeNodeMouseClickEventArgs(first, MouseButtons.Left, 2, 0, 0))
                form.RTB.Text = "第一章 text"
                Assert.True(form.Changed)
                ' Opening another chapter while the first is changed must store the first one's
                ' text, since it comes back after the return below.
                Raise(form, "treeView1_NodeMouseDoubleClick", New TreeNodeMouseClickEventArgs(second, MouseButtons.Left, 2, 0, 0))
                Assert.Equal("", form.RTB.Text)
                Assert.Equal("乙", form.SelTitle.Caption)
                Raise(form, "treeView1_NodeMouseDoubleClick", New TreeNodeMouseClickEventArgs(first, MouseButtons.Left, 2, 0, 0))
                Assert.Equal("第一章 text", form.RTB.Text)
                ' Loading a stored text must not count as an edit.
                Assert.False(form.Changed)
            End Sub)
    End Sub

End Class
