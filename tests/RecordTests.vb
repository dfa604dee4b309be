''' <summary>
''' Search, enquiries, view, postings and export, driven through frmMain's own controls.
''' </summary>
Public Class RecordTests

    ''' <summary>
    ''' Posts a record as a user does: Postings, Insert, fill, Update.
    ''' </summary>
    Friend Shared Sub AddRecord(ByVal main As renrevik.frmMain, ByVal title As String, ByVal author As String, _
                                ByVal type As String, ByVal category As String, ByVal rate As String, _
                                Optional ByVal cost As String = "", Optional ByVal pages As String = "", _
                                Optional ByVal published As String = "")
        ' Each record is posted through the Postings screen's own buttons, so the form's
        ' validation and storage run just as they do for a user.
        Tool(main, main.tbbPost)
        Click(main.btnInput_Insert)
        main.txtDetails_Title.Text = title
        main.txtDetails_Author.Text = author
        main.cboDetails_Type.SelectedItem = type
        main.cboDetails_Category.SelectedItem = category
        main.cboDetails_Rate.SelectedItem = rate
        main.txtDetails_Cost.Text = cost
        ' Value gets the same text as Cost. This is why the enquiries later find the same book for
        ' highest cost and highest value, and why the export shows 12.75 twice.
        main.txtDetails_Value.Text = cost
        ' When the optional arguments are left out, Pages, Published and both money boxes stay
        ' blank.
        main.txtDetails_Pages.Text = pages
        main.txtDetails_Published.Text = published
        Click(main.btnInput_Update)
    End Sub

    ''' <summary>
    ''' The three books are built so that each enquiry has one clear winner. War and Peace has the
    ''' top cost (25.5) and the most pages (1225). Emma has the earliest year (1815).
    ''' </summary>
    Friend Shared Function StartWithBooks() As renrevik.frmMain
        Dim main As renrevik.frmMain = StartProgram()
        AddRecord(main, "War and Peace", "Tolstoy", "Hardcover", "Fiction", "Excellent", "25.5", "1225", "1869")
        AddRecord(main, "Walden", "Thoreau", "Paperback", "Reference", "Good", "9", "352", "1854")
        AddRecord(main, "Emma", "Austen", "Paperback", "Fiction", "Good", "12.75", "474", "1815")
        ' The messages from posting are cleared, so a test's own assertions see only the messages
        ' its own steps cause.
        Messages.Clear()
        Return main
    End Function

    ''' <summary>
    ''' Only the first criterion row and the sort order are filled in. Rows 2 and 3 keep whatever
    ''' they held before, which later tests rely on.
    ''' </summary>
    Friend Shared Sub Search(ByVal main As renrevik.frmMain, ByVal field As String, ByVal kind As String, ByVal text As String, _
                             Optional ByVal order As String = "Title")
        Tool(main, main.tbbSearch)
        main.cboSearch_Fields1.SelectedItem = field
        main.cboSearch_Type1.SelectedItem = kind
        main.txtSearch_Text1.Text = text
        main.cboSearch_Order.SelectedItem = order
        Click(main.btnSearch_Search)
    End Sub

    Friend Shared Function GridTitles(ByVal main As renrevik.frmMain) As List(Of String)
        ' The titles are read through DefaultView, so they follow the grid's current sort and
        ' filter, not the order in which rows were added to dtRecords.
        Return renrevik.dtRecords.DefaultView.Cast(Of DataRowView)().Select(Function(r) CStr(r("iTitle"))).ToList()
    End Function

    <Fact>
    Public Sub SearchFindsSortsAndClears()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartWithBooks()
                   ' All three titles contain "a". Sorting by author gives Austen, Thoreau,
                   ' Tolstoy, which is Emma, Walden, War and Peace.
                   Search(main, "Title", "contains", "a", "Author")
                   Assert.Equal({"Emma", "Walden", "War and Peace"}, GridTitles(main))
                   Assert.Equal("3", main.lblSearch_Found.Text)

                   ' A second criterion, a lookup compared by its description, a number compared as one
                   main.cboSearch_Fields2.SelectedItem = "Category"
                   ' Rows 2 and 3 are added while row 1 is still in place, and all three must
                   ' hold. Fiction leaves War and Peace and Emma, and cost above 20 leaves only
                   ' War and Peace at 25.5.
                   main.cboSearch_Type2.SelectedItem = "equal"
                   main.txtSearch_Text2.Text = "Fiction"
                   main.cboSearch_Fields3.SelectedItem = "Cost"
                   main.cboSearch_Type3.SelectedItem = "greater"
                   main.txtSearch_Text3.Text = "20"
                   Click(main.btnSearch_Search)
                   Assert.Equal({"War and Peace"}, GridTitles(main))
                   ' The found row carries the type's description text, not only its id.
                   Assert.Equal("Hardcover", renrevik.dtRecords.Rows(0)("iTypeDescription"))

                   ' Cancel clears the found rows, sets the count back to 0, returns each field
                   ' choice to its first item and empties each text box.
                   Click(main.btnSearch_Cancel)
                   Assert.Empty(GridTitles(main))
                   Assert.Equal("0", main.lblSearch_Found.Text)
                   Assert.Equal(0, main.cboSearch_Fields2.SelectedIndex)
                   Assert.Equal("", main.txtSearch_Text3.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchTheSqlRejectsFindsNone()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartWithBooks()
                   ' No numeric-value message is expected for "1,000". The expected messages show
                   ' the search itself fails, followed by the no-records message, in that order.
                   Search(main, "Cost", "greater", "1,000")
                   Assert.Equal({"Unable to complete search." & vbCr & "Check search parameters.", "No records found."}, Messages)
                   Assert.Equal("0", main.lblSearch_Found.Text)
                   ' The found count leads View and the loan screen, which find no row to show
                   Tool(main, main.tbbView)
                   ' With 0 found rows, View's Next and the loan postings menu item both leave
                   ' their title boxes empty instead of showing a stale record.
                   Click(main.btnView_Next)
                   Assert.Equal("", main.txtDetails_Title.Text)
                   Click(main.mitLoan_Postings)
                   Assert.Equal("", main.txtLoan_Title.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Each Search click breaks one rule, and the messages are asserted in click order.
    ''' </summary>
    <Fact>
    Public Sub SearchRefusesIncompleteCriteria()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Tool(main, main.tbbSearch)
                   Messages.Clear()
                   Click(main.btnSearch_Search)
                   main.cboSearch_Fields1.SelectedItem = "Title"
                   Click(main.btnSearch_Search)
                   main.txtSearch_Text1.Text = "x"
                   ' Text in row 2 with no field chosen for it is refused with the row-2 field
                   ' message, even though row 1 is now complete.
                   main.txtSearch_Text2.Text = "y"
                   Click(main.btnSearch_Search)
                   main.txtSearch_Text2.Text = ""
                   main.cboSearch_Fields3.SelectedItem = "Author"
                   Click(main.btnSearch_Search)
                   ' Row 3 goes back to its first item, so the next clicks test only row 1:
                   ' non-numeric text for Pages, and then a text-only comparison on a number.
                   main.cboSearch_Fields3.SelectedIndex = 0
                   main.cboSearch_Fields1.SelectedItem = "Pages"
                   Click(main.btnSearch_Search)
                   main.txtSearch_Text1.Text = "100"
                   main.cboSearch_Type1.SelectedItem = "like"
                   Click(main.btnSearch_Search)
                   Assert.Equal({"Select field to search on (1).", "Enter search criteria (1).", "Select field to search on (2).",
                                 "Enter search criteria (3).", "search criteria must be a numeric value (1).",
                                 "[Contain, Like, Not Like] cannot be used with numeric searches."}, Messages)
               End Sub)
    End Sub

    ''' <summary>
    ''' Each predefined enquiry is run in turn. The expected titles follow from the StartWithBooks
    ''' figures, and the found-count label must equal the number of titles.
    ''' </summary>
    <Fact>
    Public Sub EnquiriesListAndShowTheClickedRecord()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartWithBooks()
                   Tool(main, main.tbbEnquire)
                   Dim expected As New Dictionary(Of String, String()) From {
                       {"Highest Cost", {"War and Peace"}}, {"Highest Value", {"War and Peace"}},
                       {"Oldest Books", {"Emma"}}, {"Highest Number of Pages", {"War and Peace"}},
                       {"Newest Records", {"Emma", "Walden", "War and Peace"}},
                       {"List ALL Records", {"Emma", "Walden", "War and Peace"}}}
                   For Each choice In expected
                       main.cboEnquire_Type.SelectedItem = choice.Key
                       Click(main.btnEnquire_Type)
                       Assert.Equal(choice.Value, GridTitles(main))
                       Assert.Equal(CStr(choice.Value.Length), main.lblSearch_Found.Text)
                   Next

                   ' Clicking grid row 1 loads Walden into the details tab. Cost is shown with two
                   ' decimals, so the stored 9 reads "9.00".
                   main.dgdEnquire.CurrentRowIndex = 1
                   Click(main.dgdEnquire)
                   Assert.Equal("Walden", main.txtDetails_Title.Text)
                   Assert.Equal("9.00", main.txtDetails_Cost.Text)

                   ' Search Refresh runs the search criteria again
                   Search(main, "Author", "equal", "Austen")
                   ' The "List ALL Records" enquiry replaces the Austen search in the grid. Then
                   ' Refresh runs what the search controls hold now, so Thoreau, not Austen,
                   ' decides the result.
                   main.cboEnquire_Type.SelectedItem = "List ALL Records"
                   Click(main.btnEnquire_Type)
                   main.cboSearch_Fields1.SelectedItem = "Author"
                   main.txtSearch_Text1.Text = "Thoreau"
                   Click(main.btnEnquire_Refresh)
                   Assert.Equal({"Walden"}, GridTitles(main))
               End Sub)
    End Sub

    ''' <summary>
    ''' With no records at all, a value enquiry reports that nothing was found.
    ''' </summary>
    <Fact>
    Public Sub ValueEnquiriesOnAnEmptyDatabaseFindNothing()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Messages.Clear()
                   main.cboEnquire_Type.SelectedItem = "Highest Cost"
                   Click(main.btnEnquire_Type)
                   Assert.Equal({"No records found."}, Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewShowsTheDetailsAndMovesThroughTheFoundRows()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartWithBooks()
                   Search(main, "Title", "contains", "", "Title")
                   ' The second search finds all three books by pages above 0, sorted by title.
                   ' View then walks them in the order Emma, Walden, War and Peace.
                   Search(main, "Pages", "greater", "0", "Title")
                   Tool(main, main.tbbView)
                   Click(main.btnView_Start)
                   Assert.Equal("Emma", main.txtDetails_Title.Text)
                   Assert.Equal("Austen", main.txtDetails_Author.Text)
                   Assert.Equal("Paperback", main.cboDetails_Type.Text)
                   Assert.Equal("Fiction", main.cboDetails_Category.Text)
                   Assert.Equal("Good", main.cboDetails_Rate.Text)
                   Assert.Equal("12.75", main.txtDetails_Cost.Text)
                   Assert.Equal("474", main.txtDetails_Pages.Text)
                   Assert.Equal("1815", main.txtDetails_Published.Text)
                   ' Prior on the first row and Next on the last row leave the shown record
                   ' unchanged, so movement stops at both ends.
                   Click(main.btnView_prior)
                   Assert.Equal("Emma", main.txtDetails_Title.Text)
                   Click(main.btnView_Next)
                   Assert.Equal("Walden", main.txtDetails_Title.Text)
                   Click(main.btnView_End)
                   Assert.Equal("War and Peace", main.txtDetails_Title.Text)
                   Click(main.btnView_Next)
                   Assert.Equal("War and Peace", main.txtDetails_Title.Text)
                   Click(main.btnView_prior)
                   Assert.Equal("Walden", main.txtDetails_Title.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub PostingsEditDuplicateDeleteAndImage()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartWithBooks()
                   ' Only Walden is found, so View Start shows it and the Edit that follows
                   ' changes that record.
                   Search(main, "Author", "equal", "Thoreau")
                   Tool(main, main.tbbView)
                   Click(main.btnView_Start)

                   ' Edit changes the shown record
                   Tool(main, main.tbbPost)
                   Click(main.btnInput_Edit)
                   main.txtDetails_Title.Text = "Walden Pond"
                   main.cboDetails_Rate.SelectedItem = "Excellent"
                   Click(main.btnInput_Update)
                   ' The query joins tRate so that a single lookup confirms both the new title and
                   ' the new rating were stored together.
                   Assert.Equal("Walden Pond", Sql("Select iTitle from tRecords R, tRate X Where R.iRateId=X.iRateId and X.iDescription='Excellent' and iAuthor='Thoreau'"))

                   ' Duplicate saves a copy as a new record; the found rows show the change after Search Refresh
                   Click(main.btnEnquire_Refresh)
                   ' Refresh reloads the found rows, so Start shows the edited title before
                   ' Duplicate copies it. Update then stores the copy as a second Thoreau row.
                   Click(main.btnView_Start)
                   Click(main.btnInput_Duplicate)
                   Assert.Equal("Walden Pond", main.txtDetails_Title.Text)
                   Click(main.btnInput_Update)
                   Assert.Equal(2L, CLng(Sql("Select Count(*) from tRecords Where iAuthor='Thoreau'")))

                   ' The image tab: Browse sets the path and shows the picture, Clear removes both
                   Dim picture As String = IO.Path.Combine(IO.Path.GetTempPath(), "renrevik-cover.bmp")
                   ' A small bitmap is written to the temp folder, so the Browse step has a real
                   ' image file to load.
                   Using image As New Drawing.Bitmap(8, 8)
                       image.Save(picture, Drawing.Imaging.ImageFormat.Bmp)
                   End Using
                   Click(main.btnView_Start)
                   Click(main.btnInput_Edit)
                   ' Index 2 selects the image tab, where Browse and Clear act.
                   main.tclDetails.SelectedIndex = 2
                   ' The queued path is the answer Browse receives in place of a user picking a
                   ' file.
                   Answers.Enqueue(picture)
                   Click(main.btnDetails_Browse)
                   Assert.Equal(picture, main.txtDetails_Path.Text)
                   Assert.NotNull(main.pbxDetails_Image.Image)
                   Click(main.btnInput_Update)
                   Click(main.btnEnquire_Refresh)
                   Click(main.btnView_Start)
                   ' After Update, Refresh and Start, the path and picture come back from the
                   ' stored record, not from the form's state before the reload.
                   Assert.Equal(picture, main.txtDetails_Path.Text)
                   Assert.NotNull(main.pbxDetails_Image.Image)
                   Click(main.btnInput_Edit)
                   main.tclDetails.SelectedIndex = 2
                   Click(main.btnDetails_Clear)
                   Assert.Equal("", main.txtDetails_Path.Text)
                   Assert.Null(main.pbxDetails_Image.Image)
                   Click(main.btnInput_Cancel)
                   ' Clear was followed by Cancel, so edit mode ends and Update is disabled again.
                   Assert.False(main.btnInput_Update.Enabled)

                   ' Delete asks; No keeps the record, Yes removes it from the file and the grid
                   Click(main.btnView_Start)
                   ' A "No" answer keeps both copies. The second Delete has no queued answer, and
                   ' the test expects the prompt followed by the deletion.
                   Answers.Enqueue("No")
                   Click(main.btnInput_Delete)
                   Assert.Equal(2L, CLng(Sql("Select Count(*) from tRecords Where iAuthor='Thoreau'")))
                   Messages.Clear()
                   Click(main.btnInput_Delete)
                   Assert.Equal({"Ok to delete this record?", "Record deleted!"}, Messages)
                   Assert.Equal(1L, CLng(Sql("Select Count(*) from tRecords Where iAuthor='Thoreau'")))
                   ' The deleted record also leaves the found rows, so one Thoreau row remains in
                   ' the grid.
                   Assert.Equal(1, renrevik.dtRecords.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteAfterAHeaderClickRemovesTheChosenRow()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartWithBooks()
                   ' Sorted by pages, the found rows are Walden (352), Emma (474) and War and
                   ' Peace (1225).
                   Search(main, "Title", "contains", "a", "Pages")
                   Tool(main, main.tbbEnquire)
                   ' A point 5 px above the first cell must hit the column header. Pressing and
                   ' releasing there re-sorts the grid, so row 0 may no longer be the first search
                   ' row.
                   Dim cell As Drawing.Rectangle = main.dgdEnquire.GetCellBounds(0, 0)
                   Dim header As New MouseEventArgs(MouseButtons.Left, 1, cell.Left + 5, cell.Top - 5, 0)
                   Assert.Equal(DataGrid.HitTestType.ColumnHeader, main.dgdEnquire.HitTest(header.X, header.Y).Type)
                   Invoke(main.dgdEnquire, "OnMouseDown", header)
                   Invoke(main.dgdEnquire, "OnMouseUp", header)
                   main.dgdEnquire.CurrentRowIndex = 0
                   Click(main.dgdEnquire)
                   Dim chosen As String = main.txtDetails_Title.Text
                   ' The context-menu Delete must remove the record clicked after the re-sort. Its
                   ' title disappears from tRecords and from the grid, and two rows stay.
                   Click(main.mitPop_Delete)
                   Assert.Equal(0L, CLng(Sql("Select Count(*) from tRecords Where iTitle='" & chosen & "'")))
                   Assert.DoesNotContain(chosen, GridTitles(main))
                   Assert.Equal(2, GridTitles(main).Count)
               End Sub)
    End Sub

    ''' <summary>
    ''' Edit, Delete and Duplicate with no shown record are refused. After Insert, Update is refused
    ''' once for each missing field in turn: title, type, category, rating.
    ''' </summary>
    <Fact>
    Public Sub PostingsRefuseMissingDetails()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Tool(main, main.tbbPost)
                   Messages.Clear()
                   Click(main.btnInput_Edit)
                   Click(main.btnInput_Delete)
                   Click(main.btnInput_Duplicate)
                   Click(main.btnInput_Insert)
                   Click(main.btnInput_Update)
                   main.txtDetails_Title.Text = "Untyped"
                   Click(main.btnInput_Update)
                   main.cboDetails_Type.SelectedItem = "Magazine"
                   Click(main.btnInput_Update)
                   main.cboDetails_Category.SelectedItem = "History"
                   Click(main.btnInput_Update)
                   Assert.Equal({"No record to edit.", "No record to delete.", "No record to duplicate.", "Please enter title.",
                                 "Please select type.", "Please select category.", "Please select rating."}, Messages)
                   ' Every refusal stops before storage, so tRecords stays empty.
                   Assert.Equal(0L, CLng(Sql("Select Count(*) from tRecords")))
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesAHeaderAndALineARecord()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "renrevik-export.txt")
                   ' The file is deleted first, so reading it later proves this run wrote it.
                   IO.File.Delete(file)
                   Messages.Clear()
                   ' Export with no found rows stops before asking for a path.
                   Click(main.btnEnquire_Export)
                   Assert.Equal({"No records to export."}, Messages)

                   AddRecord(main, "Emma", "Austen", "Paperback", "Fiction", "Good", "12.75", "474", "1815")
                   AddRecord(main, "Walden", "Thoreau", "Paperback", "Reference", "Good", "9", "352", "1854")
                   Search(main, "Title", "contains", "a")
                   ' The queued path answers the save prompt. Both records contain "a" and sort by
                   ' title, so Emma comes first.
                   Answers.Enqueue(file)
                   Click(main.btnEnquire_Export)
                   Dim lines() As String = IO.File.ReadAllLines(file)
                   ' The header lists the export fields, each followed by a comma. There are three
                   ' lines: the header and one line per found record.
                   Assert.Equal("Title,Author,Publisher,Type,Category,Rating,ISBN,Edition,Issue,Volume,Cost,Value,Published,Pages,Location,Remarks,Search,Image,RecordId,", lines(0))
                   Assert.Equal(3, lines.Length)
                   ' Emma's line has blank publisher, ISBN, edition, issue and volume. Cost and
                   ' value are both 12.75 because AddRecord copies one into the other.
                   Assert.StartsWith("Emma,Austen,,Paperback,Fiction,Good,,,,,12.75,12.75,1815,474,,,,,", lines(1))

                   ' Export This Record and the grid's context menu write the selected one
                   main.dgdEnquire.CurrentRowIndex = 1
                   ' Grid row 1 is Walden. Exporting this record writes the header plus that
                   ' single line, and the file holds two lines rather than the previous export's
                   ' three.
                   Answers.Enqueue(file)
                   Click(main.btnView_Export)
                   lines = IO.File.ReadAllLines(file)
                   Assert.Equal(2, lines.Length)
                   Assert.StartsWith("Walden,Thoreau,", lines(1))
                   ' The file is removed again, so the context-menu export's line cannot come from
                   ' the earlier write.
                   IO.File.Delete(file)
                   Answers.Enqueue(file)
                   Click(main.mitPop_Export)
                   Assert.StartsWith("Walden,Thoreau,", IO.File.ReadAllLines(file)(1))
               End Sub)
    End Sub

End Class
