''' <summary>
''' Category, Type and Rating lookup maintenance, driven through pnlMaintenance.
''' </summary>
Public Class MaintenanceTests

    ''' <summary>
    ''' Raises the text box's lost-focus handling by its method name on txtMaint, so the check that
    ''' runs when a user leaves the box happens without moving real focus.
    ''' </summary>
    Private Shared Sub Leave(ByVal main As renrevik.frmMain)
        Invoke(main.txtMaint, "OnLostFocus", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Returns the descriptions in the list box's current order and letter case, so the Contains
    ''' checks below compare exact text.
    ''' </summary>
    Private Shared Function Listed(ByVal main As renrevik.frmMain) As List(Of String)
        Return main.lbxMaint.Items.Cast(Of String)().ToList()
    End Function

    ''' <summary>
    ''' One lookup goes through insert, rename and delete. After each step the test checks both the
    ''' maintenance list and the matching details combo box on the posting screen.
    ''' </summary>
    <Fact>
    Public Sub InsertEditAndDeleteALookup()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Tool(main, main.tbbNext)
                   Tool(main, main.tbbMaint)
                   main.cboMaint.SelectedItem = "Category"
                   ' Before any change, the Category list holds one item for each entry of
                   ' gvCategorySamples.
                   Assert.Equal(renrevik.gvCategorySamples.Length, main.lbxMaint.Items.Count)

                   Click(main.btnMaint_Insert)
                   main.txtMaint.Text = "Poetry"
                   Leave(main)
                   Click(main.btnMaint_Update)
                   Assert.Contains("Poetry", Listed(main))
                   Assert.Contains("Poetry", main.cboDetails_Category.Items.Cast(Of String)())
                   ' Update returns to browse: leaving the box on an entry of the list asks nothing
                   Messages.Clear()
                   main.lbxMaint.SelectedItem = "Biography"
                   Leave(main)
                   Assert.Empty(Messages)

                   ' The rename works on the row just inserted: after Edit and Update, Verse is in
                   ' the list and Poetry is not.
                   main.lbxMaint.SelectedItem = "Poetry"
                   Click(main.btnMaint_Edit)
                   main.txtMaint.Text = "Verse"
                   Leave(main)
                   Click(main.btnMaint_Update)
                   Assert.Contains("Verse", Listed(main))
                   Assert.DoesNotContain("Poetry", Listed(main))

                   main.lbxMaint.SelectedItem = "Verse"
                   ' Deleting Verse removes it from the maintenance list and from the category
                   ' choices on the details tab.
                   Click(main.btnMaint_Delete)
                   Assert.DoesNotContain("Verse", Listed(main))
                   Assert.DoesNotContain("Verse", main.cboDetails_Category.Items.Cast(Of String)())

                   ' The other lists work the same way
                   main.cboMaint.SelectedItem = "Rating"
                   Click(main.btnMaint_Insert)
                   main.txtMaint.Text = "Unread"
                   Click(main.btnMaint_Update)
                   Assert.Contains("Unread", main.cboDetails_Rate.Items.Cast(Of String)())
                   ' Here Update stores the rating with no leave of the box first. A count of one
                   ' shows that a single tRate row was written.
                   Assert.Equal(1L, CLng(Sql("Select Count(*) from tRate Where iDescription='Unread'")))
               End Sub)
    End Sub

    ''' <summary>
    ''' The refusals come first and are checked as an ordered list. Then come the blank and
    ''' duplicate descriptions, whose repeats are collapsed with Distinct.
    ''' </summary>
    <Fact>
    Public Sub RefusesDefaultBlankUsedAndDuplicateDescriptions()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   ' A posted record uses Paperback, so the later Delete of Paperback meets the
                   ' in-use rule instead of succeeding.
                   RecordTests.AddRecord(main, "Emma", "Austen", "Paperback", "Fiction", "Good")
                   Tool(main, main.tbbNext)
                   Tool(main, main.tbbMaint)
                   Messages.Clear()
                   ' Insert is pressed while no maintenance type is chosen. Then Edit and Delete
                   ' are pressed with nothing selected, and again on the <NA> default entry. Each
                   ' click adds one message, in the order asserted below.
                   Click(main.btnMaint_Insert)
                   main.cboMaint.SelectedItem = "Type"
                   Click(main.btnMaint_Edit)
                   Click(main.btnMaint_Delete)
                   main.lbxMaint.SelectedItem = "<NA>"
                   Click(main.btnMaint_Edit)
                   Click(main.btnMaint_Delete)
                   main.lbxMaint.SelectedItem = "Paperback"
                   Click(main.btnMaint_Delete)
                   Assert.Equal({"Please select maintenance type.", "Please select a description to edit.",
                                 "Please select a description to delete.", "Cannot edit default record.",
                                 "Cannot delete default record.", "Record cannot be deleted as it is being used."}, Messages)
                   ' The in-use refusal leaves Paperback in the list.
                   Assert.Contains("Paperback", Listed(main))

                   Messages.Clear()
                   ' Update on an empty new entry gives the blank-description message. Then come
                   ' lower-case "paperback", Magazine typed over its own entry, and Hardcover, an
                   ' existing name.
                   Click(main.btnMaint_Insert)
                   Click(main.btnMaint_Update)
                   main.txtMaint.Text = "paperback"
                   Leave(main)
                   Click(main.btnMaint_Cancel)
                   ' Distinct collapses repeated messages, so the assertion shows that a duplicate
                   ' message appeared, not which of the three texts caused it.
                   main.lbxMaint.SelectedItem = "Magazine"
                   Click(main.btnMaint_Edit)
                   main.txtMaint.Text = "Magazine"
                   Leave(main)
                   main.txtMaint.Text = "Hardcover"
                   Leave(main)
                   ' Each refusal puts the focus back in the box, so leaving it again repeats the message
                   Assert.Equal({"Please enter description.", "Description already on file."}, Messages.Distinct())
                   Assert.Equal(3L, CLng(Sql("Select Count(*) from tType Where iDescription in ('paperback', 'Magazine', 'Hardcover')")))
               End Sub)
    End Sub

    ''' <summary>
    ''' Typing a duplicate and then moving to Cancel must not block the user inside the box.
    ''' </summary>
    <Fact>
    Public Sub CancelIsReachedFromADuplicateDescription()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Tool(main, main.tbbNext)
                   Tool(main, main.tbbMaint)
                   main.cboMaint.SelectedItem = "Category"
                   Click(main.btnMaint_Insert)
                   main.txtMaint.Text = "fiction"
                   main.txtMaint.Focus()
                   Messages.Clear()
                   ' Focus moves to Cancel through real focus handling, and DoEvents lets any
                   ' pending leave or validation run. An empty log means leaving toward Cancel
                   ' raised no duplicate message.
                   main.btnMaint_Cancel.Focus()
                   Application.DoEvents()
                   Assert.Empty(Messages)
                   Click(main.btnMaint_Cancel)
                   ' Insert is enabled again and the box is read-only, which shows that Cancel
                   ' returned the panel to browse mode.
                   Assert.True(main.btnMaint_Insert.Enabled)
                   Assert.True(main.txtMaint.ReadOnly)
                   Assert.Equal(1L, CLng(Sql("Select Count(*) from tCategory Where iDescription='Fiction'")))
               End Sub)
    End Sub

End Class
