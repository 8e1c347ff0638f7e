''' <summary>
''' Checks how the main form's tree mirrors the license path variables and how menu commands edit,
''' reorder, move, save, import and export their entries. Each test starts the program with an MGLS
''' registry list and an optional LM registry list. While empty lists are hidden, the MGLS list is
''' tree node 0 and formLicArray(2), and the LM list is node 1 and formLicArray(5). Commands act on
''' the node last clicked through ClickNode, which sets the form's active fields, so a click comes
''' before each menu action.
''' </summary>
Public Class TreeTests
    ''' <summary>
    ''' Two file paths and one port@host entry give three children under the MGLS node.
    ''' </summary>
    Private Const RegList As String = "/tmp/a.lic;/tmp/b.lic;1717@localhost"

    <Fact>
    Sub NodeClickSetsTheActiveEntryAndOpensItsMenu()
        Dim form = StartProgram(RegList, "27000@lm")
        Try
            Dim entries = form.TreeView1.Nodes(0).Nodes
            ClickNode(form, entries(1))
            ' Clicking the second entry records its text, index 1, parent index 0, and the parent
            ' node's ToString text, which TreeNode prefixes with "TreeNode: ".
            Assert.Equal({"/tmp/b.lic", "1", "0", "TreeNode: MGLS_LICENSE_FILE - Registry Entry"}, {form.activeNodeText, CStr(form.activeNodeIndex), CStr(form.activeNodeParentIndex), form.activeNodeParentName})
            ' A middle entry can move both ways. The first entry cannot move up and the last
            ' cannot move down.
            Assert.True(form.mnuUp.Enabled And form.mnuDown.Enabled)
            ClickNode(form, entries(0))
            Assert.False(form.mnuUp.Enabled)
            ' A right click on an entry opens the child menu, and a right click on a variable node
            ' opens the parent menu. Each menu is closed so it does not stay open for later
            ' clicks.
            ClickNode(form, entries(2), MouseButtons.Right)
            Assert.False(form.mnuDown.Enabled)
            Assert.True(form.childNodeContextMenu.Visible)
            form.childNodeContextMenu.Close()
            ClickNode(form, form.TreeView1.Nodes(1), MouseButtons.Right)
            Assert.True(form.parentNodeContextMenu.Visible)
            form.parentNodeContextMenu.Close()
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub DoubleClickRunsTheStatusInquiryOnAPortAtHostAndOpensAFile()
        ' The space in the file name checks that the file opens under its full path.
        Dim spacedFile As String = Path.Combine(Path.GetTempPath(), "my lic.lic")
        File.WriteAllText(spacedFile, "FEATURE f")
        Dim form = StartProgram(spacedFile & ";1717@localhost", Nothing)
        Try
            ' A double click on the port@host entry runs the status inquiry, which here reports
            ' that it cannot connect. A double click on the file opens it.
            ClickNode(form, form.TreeView1.Nodes(0).Nodes(1), MouseButtons.Left, 2)
            Assert.Contains("Cannot connect to license server system at 1717@localhost", Messages.Single())
            Dim notepadFile = WatchNotepad()
            ClickNode(form, form.TreeView1.Nodes(0).Nodes(0), MouseButtons.Left, 2)
            Assert.Equal("FEATURE f", notepadFile())
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub HideEmptyVariablesRebuildsTheTree()
        Dim form = StartProgram(RegList, Nothing)
        Try
            form.hideEmptyVarsCheckbox.Checked = False
            ' With empty lists shown, the tree has seven variable nodes. With them hidden, only
            ' the MGLS node remains, since the LM value is Nothing.
            Assert.Equal(7, form.TreeView1.Nodes.Count)
            form.hideEmptyVarsCheckbox.Checked = True
            Assert.Equal({"MGLS_LICENSE_FILE - Registry Entry"}, NodeTexts(form.TreeView1.Nodes))
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub ExpandAndCollapseAllNodes()
        Dim form = StartProgram(RegList, "27000@lm")
        Try
            form.expandAllButton.PerformClick()
            Assert.True(form.TreeView1.Nodes.Cast(Of TreeNode)().All(Function(n) n.IsExpanded))
            form.CollapseAllToolStripMenuItem.PerformClick()
            Assert.True(form.TreeView1.Nodes.Cast(Of TreeNode)().All(Function(n) Not n.IsExpanded))
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub RefreshReadsTheRegistryAgain()
        Dim form = StartProgram(RegList, Nothing)
        Try
            ' SetRegistry changes the stored value without telling the form; only Refresh makes
            ' the tree show it.
            SetRegistry(LmKey, "LM_LICENSE_FILE", "27000@lm")
            form.refreshButton.PerformClick()
            Assert.Equal({"27000@lm"}, NodeTexts(form.TreeView1.Nodes(1).Nodes))
            ' The leading semicolon gives an empty first item, which the tree leaves out.
            SetRegistry(MglsKey, "MGLS_LICENSE_FILE", ";/tmp/a.lic;1717@srv")
            form.refreshButton.PerformClick()
            Assert.Equal({"/tmp/a.lic", "1717@srv"}, NodeTexts(form.TreeView1.Nodes(0).Nodes))
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub RenameReplacesTheEntryUnlessTheAnswerIsEmpty()
        Dim form = StartProgram(RegList, Nothing)
        Try
            ClickNode(form, form.TreeView1.Nodes(0).Nodes(1))
            ' InputAnswer is what the rename prompt returns. A non-empty answer replaces the entry
            ' in place, and an empty answer leaves the entry unchanged.
            InputAnswer = "/tmp/c.lic"
            form.RenameToolStripMenuItem.PerformClick()
            InputAnswer = ""
            form.RenameToolStripMenuItem.PerformClick()
            Assert.Equal({"/tmp/a.lic", "/tmp/c.lic", "1717@localhost"}, form.formLicArray(2))
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub MoveToVariableTakesTheEntryToTheEndOfThatList()
        Dim form = StartProgram(RegList, "27000@lm")
        Try
            ClickNode(form, form.TreeView1.Nodes(0).Nodes(0))
            ' Moving takes the entry out of the MGLS list and appends it after the existing LM
            ' entry.
            form.mnuLMreg.PerformClick()
            Assert.Equal({"/tmp/b.lic", "1717@localhost"}, form.formLicArray(2))
            Assert.Equal({"27000@lm", "/tmp/a.lic"}, form.formLicArray(5))
            'into a hidden empty list
            ClickNode(form, form.TreeView1.Nodes(1).Nodes(0))
            ' mnuMGLSuser targets formLicArray(1). The moved entry becomes its only element and
            ' leaves the LM list with just /tmp/a.lic.
            form.mnuMGLSuser.PerformClick()
            Assert.Equal({"27000@lm"}, form.formLicArray(1))
            Assert.Equal({"/tmp/a.lic"}, form.formLicArray(5))
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub MoveAndRemoveActOnTheClickedListWhetherEmptyListsAreHiddenOrNot()
        Dim form = StartProgram(RegList, "27000@lm;27001@lm")
        Try
            ' With two LM entries the LM node is visible, and moving its second entry up swaps the
            ' pair.
            ClickNode(form, form.TreeView1.Nodes(1).Nodes(1))
            form.mnuUp.PerformClick()
            Assert.Equal({"27001@lm", "27000@lm"}, form.formLicArray(5))
            ClickNode(form, form.TreeView1.Nodes(0).Nodes(0))
            ' Worked trace: moving a.lic to the bottom gives b, 1717, a. Moving b down gives 1717,
            ' b, a. Moving a to the top gives a, 1717, b.
            form.mnuBottom.PerformClick()
            ClickNode(form, form.TreeView1.Nodes(0).Nodes(0))
            form.mnuDown.PerformClick()
            ClickNode(form, form.TreeView1.Nodes(0).Nodes(2))
            form.mnuTop.PerformClick()
            Assert.Equal({"/tmp/a.lic", "1717@localhost", "/tmp/b.lic"}, form.formLicArray(2))
            'the last entry of a list removed takes its parent node out of the tree
            ClickNode(form, form.TreeView1.Nodes(1).Nodes(1))
            form.mnuRemove.PerformClick()
            ClickNode(form, form.TreeView1.Nodes(1).Nodes(0))
            form.mnuRemove.PerformClick()
            ' Once both LM entries are removed, the list holds a single Nothing instead of
            ' becoming empty, and its node leaves the tree.
            Assert.Null(form.formLicArray(5).Single())
            Assert.Equal(1, form.TreeView1.Nodes.Count)
            ' With empty lists shown, the MGLS node sits at index 2. Removing its third entry
            ' still edits formLicArray(2).
            form.hideEmptyVarsCheckbox.Checked = False
            ClickNode(form, form.TreeView1.Nodes(2).Nodes(2))
            form.mnuRemove.PerformClick()
            Assert.Equal({"/tmp/a.lic", "1717@localhost"}, form.formLicArray(2))
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub ParentMenuAddsToItsListAndDeletesIt()
        Dim form = StartProgram(RegList, "27000@lm")
        Try
            ' Right-clicking the LM node makes it the list that the add commands target; the menu
            ' is then closed.
            ClickNode(form, form.TreeView1.Nodes(1), MouseButtons.Right)
            form.parentNodeContextMenu.Close()
            'the file picked in addLicenseDialog
            form.addToActiveList("/tmp/d.lic")
            ' The empty second answer adds nothing, so the LM list gains only /tmp/d.lic and
            ' 27002@lm after 27000@lm.
            InputAnswer = "27002@lm"
            form.mnuAddPortAtHost.PerformClick()
            InputAnswer = ""
            form.mnuAddPortAtHost.PerformClick()
            Assert.Equal({"27000@lm", "/tmp/d.lic", "27002@lm"}, form.formLicArray(5))
            ClickNode(form, form.TreeView1.Nodes(0))
            ' Deleting a variable leaves its array as a single Nothing and removes its node, so
            ' only the LM node remains.
            form.mnuDeleteVariable.PerformClick()
            Assert.Null(form.formLicArray(2).Single())
            Assert.Equal({"LM_LICENSE_FILE - Registry Entry"}, NodeTexts(form.TreeView1.Nodes))
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub SaveWritesTheListsBackAndWithoutAdminOnlyTheUserVariables()
        Dim form = StartProgram(RegList, "27000@lm")
        Try
            ClickNode(form, form.TreeView1.Nodes(1))
            form.mnuDeleteVariable.PerformClick()
            ClickNode(form, form.TreeView1.Nodes(0).Nodes(2))
            form.mnuTop.PerformClick()
            ' Saving joins each list with semicolons in its current order. The deleted LM variable
            ' ends up with no registry value.
            form.saveToEnvButton.PerformClick()
            Assert.Equal("1717@localhost;/tmp/a.lic;/tmp/b.lic", Registry.GetValue(MglsKey, "MGLS_LICENSE_FILE", Nothing))
            Assert.Null(Registry.GetValue(LmKey, "LM_LICENSE_FILE", Nothing))
            ' With isAdmin False, the later save leaves the MGLS registry value unchanged even
            ' though that list was deleted.
            form.isAdmin = False
            ClickNode(form, form.TreeView1.Nodes(0))
            form.mnuDeleteVariable.PerformClick()
            form.SaveToolStripMenuItem.PerformClick()
            Assert.Equal("1717@localhost;/tmp/a.lic;/tmp/b.lic", Registry.GetValue(MglsKey, "MGLS_LICENSE_FILE", Nothing))
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub ImportGivesBackTheExportedLists()
        Dim form = StartProgram(RegList, "27000@lm")
        Dim exportFile As String = Path.GetTempFileName()
        Try
            ' The export happens before the deletion, so importing it restores both lists and both
            ' nodes.
            form.exportEnvironment(exportFile)
            ClickNode(form, form.TreeView1.Nodes(0))
            form.mnuDeleteVariable.PerformClick()
            form.importEnvironment(exportFile)
            Assert.Equal(Split(RegList, ";"), form.formLicArray(2))
            Assert.Equal({"27000@lm"}, form.formLicArray(5))
            Assert.Equal(2, form.TreeView1.Nodes.Count)
            ' In this XML, each list is a Variable element holding its tree name and a semicolon
            ' list. The leading semicolon yields no entry on import.
            File.WriteAllText(exportFile, "<LicenseEnvironment><Variable name=""LM_LICENSE_FILE - Registry Entry"" value="";27001@lm"" /></LicenseEnvironment>")
            form.importEnvironment(exportFile)
            Assert.Equal({"27001@lm"}, form.formLicArray(5))
            ' A path under a missing folder makes the write fail. The failure is reported as a
            ' message, and the test goes on.
            form.exportEnvironment(exportFile & "/missing/LicEnv")
            Assert.Equal("Can't write " & exportFile & "/missing/LicEnv", Messages.Single())
        Finally
            File.Delete(exportFile)
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub ExitEndsTheProgram()
        Dim form = StartProgram(Nothing, Nothing)
        ' Form2 is fetched before exiting so the test can check that exiting disposes it along
        ' with the main form.
        Dim splash As Form2 = My.MyProject.Forms.Form2
        Try
            form.ExitToolStripMenuItem.PerformClick()
            Assert.True(form.IsDisposed And splash.IsDisposed)
        Finally
            EndProgram()
        End Try
    End Sub
End Class
