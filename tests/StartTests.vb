''' <summary>
''' OPENS THE MAIN FORM AND CHECKS ITS STARTING LAYOUT: MENU AND SUBMENU CAPTIONS IN ORDER, BOTH
''' TOOLBARS DOCKED IN THE TOP PANEL OF THE TOOLSTRIP HOST, WHICH BUTTONS START ENABLED, ALL THREE
''' LISTS VISIBLE, AND THE RESULT LIST PLACED IN THE SPLITTER'S FIRST PANEL WITH THREE GROUPS READY.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowShowsMenusToolbarsListsAndGroups()
        Using form As MainForm = Archive.ShowForm()
            Assert.Equal({"File", "Tools", "Help"}, form.MainMenu.Items.Cast(Of ToolStripItem)().Select(Function(item) item.Text))
            Assert.Equal({"Open", "", "Exit"}, form._fileMenuItem.DropDownItems.Cast(Of ToolStripItem)().Select(Function(item) item.Text))
            Assert.Equal({"English", "Spanish", "Italian"}, form._optionsMenuItem.DropDownItems.Cast(Of ToolStripItem)().Select(Function(item) item.Text))
            Assert.Same(form.ToolStripHost.TopToolStripPanel, form.ContextToolbar.Parent)
            Assert.Same(form.ToolStripHost.TopToolStripPanel, form.StatusToolbar.Parent)
            Assert.True(form._newTableButton.Enabled)
            Assert.False(form.EditButton.Enabled)
            For Each list As ListView In {form.ResultList, form.TableList, form.ObjectList}
                Assert.True(list.Visible)
            Next
            Assert.Same(form.MainSplitter.Panel1, form.ResultList.Parent)
            Assert.Equal(3, form.ResultList.Groups.Count)
        End Using
    End Sub

End Class
