''' <summary>
''' Loan postings on pnlLoan and loan enquiries on pnlGrid.
''' </summary>
Public Class LoanTests

    ''' <summary>
    ''' Looks up the form's member named with a leading underscore and casts it; the cast throws if
    ''' that member is not a DateTimePicker.
    ''' </summary>
    Private Shared Function Picker(ByVal main As renrevik.frmMain, ByVal name As String) As DateTimePicker
        Return CType(Field(main, "_" & name), DateTimePicker)
    End Function

    ''' <summary>
    ''' Lists all records and opens the loan screen on the given grid row, as the toolbar does.
    ''' </summary>
    Friend Shared Sub OpenLoan(ByVal main As renrevik.frmMain, ByVal row As Integer)
        ' Grid row indexes follow the List ALL Records enquiry, so with StartWithBooks row 0 is
        ' Emma and row 2 is War and Peace, as the tests below check.
        Tool(main, main.tbbEnquire)
        main.cboEnquire_Type.SelectedItem = "List ALL Records"
        Click(main.btnEnquire_Type)
        main.dgdEnquire.CurrentRowIndex = row
        ' The grid row must be chosen before these two toolbar actions, because the loan screen
        ' then shows the record at that row.
        Tool(main, main.tbbNext)
        Tool(main, main.tbbLoanPost)
    End Sub

    Friend Shared Sub LendOut(ByVal main As renrevik.frmMain, ByVal row As Integer, ByVal toWhom As String, ByVal dateOut As Date, ByVal dateDue As Date)
        OpenLoan(main, row)
        main.txtLoan_ToWhom.Text = toWhom
        ' On this screen dtpDateIn holds the due date, not a return date.
        Picker(main, "dtpDateOut").Value = dateOut
        Picker(main, "dtpDateIn").Value = dateDue
        Click(main.bntLoan_Out)
    End Sub

    <Fact>
    Public Sub LoanOutUpdateReturnAndCancel()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = RecordTests.StartWithBooks()
                   OpenLoan(main, 0)
                   Assert.Equal("Emma", main.txtLoan_Title.Text)
                   Assert.Equal("Austen", main.txtLoan_Owner.Text)
                   Assert.Equal("Available", main.txtLoan_Status.Text)

                   ' Out 20 days ago and due 6 days ago, so the loan is already overdue when
                   ' posted.
                   LendOut(main, 0, "Ann", Today.AddDays(-20), Today.AddDays(-6))
                   Assert.Equal("Loaned Out", main.txtLoan_Status.Text)
                   Assert.True(main.lblLoan_Overdue.Visible)
                   Assert.Equal("Ann", Sql("Select iToWhom from tLoan Where iTitle='Emma'"))

                   ' Coming back to the record shows its loan; Loan Out again updates it
                   OpenLoan(main, 0)
                   Assert.Equal("Loaned Out", main.txtLoan_Status.Text)
                   Assert.Equal("Ann", main.txtLoan_ToWhom.Text)
                   Assert.Equal(Today.AddDays(-6), Picker(main, "dtpDateIn").Value.Date)
                   Assert.True(main.lblLoan_Overdue.Visible)
                   main.txtLoan_ToWhom.Text = "Bob"
                   Picker(main, "dtpDateIn").Value = Today.AddDays(7)
                   Messages.Clear()
                   Click(main.bntLoan_Out)
                   Assert.Equal({"Record updated successfully."}, Messages)
                   ' The new due date is a week ahead, so the overdue label hides again.
                   Assert.False(main.lblLoan_Overdue.Visible)
                   ' A count of 1 shows that Loan Out on a record already lent updates its row
                   ' instead of adding a second one.
                   Assert.Equal(1L, CLng(Sql("Select Count(*) from tLoan")))
                   Assert.Equal("Bob", Sql("Select iToWhom from tLoan"))

                   ' Returned moves it to the history with its loan days
                   Click(main.btnLoan_Returned)
                   Assert.Equal("Available", main.txtLoan_Status.Text)
                   Assert.Equal(0L, CLng(Sql("Select Count(*) from tLoan")))
                   Assert.Equal("Bob", Sql("Select iToWhom from tLoanHistory"))
                   ' Loan days run from the out date to the due date: from 20 days ago to 7 days
                   ' ahead is 27, whereas counting to today's return would give 20.
                   Assert.Equal(27L, CLng(Sql("Select iLoanDays from tLoanHistory")))

                   ' Cancel removes a loan without history
                   LendOut(main, 1, "Cy", Today, Today.AddDays(3))
                   Click(main.btnLoan_Cancel)
                   Assert.Equal("Available", main.txtLoan_Status.Text)
                   Assert.Equal(0L, CLng(Sql("Select Count(*) from tLoan")))
                   ' The one history row is Bob's from the return above; Cancel added none.
                   Assert.Equal(1L, CLng(Sql("Select Count(*) from tLoanHistory")))
               End Sub)
    End Sub

    <Fact>
    Public Sub LoanPostingsRefuseWhatCannotBeDone()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Click(main.mitPop_Loan)
                   ' Index 0 is the front of the form's z-order, so the loan panel is the one
                   ' shown.
                   Assert.Equal(0, main.Controls.GetChildIndex(main.pnlLoan))
                   Assert.Equal("", main.txtLoan_Title.Text)
                   Assert.Equal(Today, Picker(main, "dtpDateOut").Value.Date)
                   Assert.Equal(Today, Picker(main, "dtpDateIn").Value.Date)
                   Messages.Clear()
                   ' With no record loaded, these three clicks are checked only for not throwing,
                   ' because Messages is cleared again before anything is asserted.
                   Click(main.bntLoan_Out)
                   Click(main.btnLoan_Returned)
                   Click(main.btnLoan_Cancel)

                   RecordTests.AddRecord(main, "Emma", "Austen", "Paperback", "Fiction", "Good")
                   OpenLoan(main, 0)
                   Messages.Clear()
                   ' Due yesterday with the out date today trips the date check; the next click,
                   ' due tomorrow, passes it and stops on the empty To Whom.
                   Picker(main, "dtpDateIn").Value = Today.AddDays(-1)
                   Click(main.bntLoan_Out)
                   Picker(main, "dtpDateIn").Value = Today.AddDays(1)
                   Click(main.bntLoan_Out)
                   Click(main.btnLoan_Returned)
                   Click(main.btnLoan_Cancel)
                   Assert.Equal({"Due date cannot be smaller than out date.", "Please enter To Whom details.",
                                 "This record is not loaned out.", "This record is not loaned out."}, Messages)
                   Assert.Equal(0L, CLng(Sql("Select Count(*) from tLoan")))
               End Sub)
    End Sub

    <Fact>
    Public Sub LoanEnquiriesListNavigateAndExport()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = RecordTests.StartWithBooks()
                   ' Zoe's loan of War and Peace was due two days ago; Ann's loan of Emma is due
                   ' in 14 days.
                   LendOut(main, 2, "Zoe", Today.AddDays(-30), Today.AddDays(-2))
                   LendOut(main, 0, "Ann", Today, Today.AddDays(14))
                   Click(main.mitLoan_Enquire)
                   Messages.Clear()
                   Click(main.bntGrid_Export)
                   ' No loan list has been made yet, so export has nothing to write.
                   Assert.Equal({"No records to export."}, Messages)

                   main.cboLoan_Sort.SelectedItem = "To Whom"
                   Click(main.bntGrid_Loaned)
                   Assert.Equal("2", main.lblLoan_Found.Text)
                   ' Sorting by To Whom puts Ann before Zoe in dtLoan.
                   Assert.Equal({"Ann", "Zoe"}, renrevik.dtLoan.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("iToWhom"))))
                   ' End, prior, Next and Start walk dtLoan in that order: the last row (Zoe),
                   ' then Ann, then Zoe, then Ann.
                   Click(main.btnLoan_End)
                   Assert.Equal("War and Peace", main.txtLoan_Title.Text)
                   Assert.True(main.lblLoan_Overdue.Visible)
                   Click(main.btnLoan_prior)
                   Assert.Equal("Emma", main.txtLoan_Title.Text)
                   Assert.False(main.lblLoan_Overdue.Visible)
                   Click(main.btnLoan_Next)
                   Assert.Equal("Zoe", main.txtLoan_ToWhom.Text)
                   Click(main.btnLoan_Start)
                   Assert.Equal("Ann", main.txtLoan_ToWhom.Text)
                   main.dgdLoan.CurrentRowIndex = 1
                   ' Clicking the grid loads the loan at CurrentRowIndex, here row 1, which is
                   ' Zoe's.
                   Click(main.dgdLoan)
                   Assert.Equal("Zoe", main.txtLoan_ToWhom.Text)

                   ' The overdue list leaves only Zoe, the one loan whose due date has passed.
                   Click(main.bntGrid_Orverdue)
                   Assert.Equal("1", main.lblLoan_Found.Text)
                   Assert.Equal("Zoe", renrevik.dtLoan.Rows(0)("iToWhom"))

                   Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "renrevik-loans.txt")
                   ' Deleting first ensures the lines read come from this export; File.Delete does
                   ' not throw when the file is missing.
                   IO.File.Delete(file)
                   Click(main.bntGrid_Loaned)
                   ' Queued before the click so that the export receives this path as its answer.
                   Answers.Enqueue(file)
                   Click(main.bntGrid_Export)
                   Dim lines() As String = IO.File.ReadAllLines(file)
                   ' A header plus one line per loan, three lines in all; each line ends with a
                   ' comma, and Ann's loan comes first because the To Whom sort is still selected.
                   Assert.Equal("Title,Author,To Whom,Date Out,Date Due,RecordId,", lines(0))
                   Assert.Equal(3, lines.Length)
                   Assert.StartsWith("Emma,Austen,Ann,", lines(1))
               End Sub)
    End Sub

End Class
