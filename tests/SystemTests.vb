''' <summary>
''' Database options (frmDB), import (frmImport), trial and registration, and exit.
''' </summary>
Public Class SystemTests

    ''' <summary>
    ''' The frmDB shown by the menu click is taken as the last one of its type in
    ''' Application.OpenForms, so a second call after a restart gets the new form.
    ''' </summary>
    Private Shared Function OpenOptions(ByVal main As renrevik.frmMain) As renrevik.frmDB
        Click(main.mitDB)
        Return Application.OpenForms.OfType(Of renrevik.frmDB)().Last()
    End Function

    ''' <summary>
    ''' The table name is pasted into the SQL text, so only the fixed table names of these tests are
    ''' passed.
    ''' </summary>
    Private Shared Function Count(ByVal table As String) As Long
        Return CLng(Sql("Select Count(*) from " & table))
    End Function

    <Fact>
    Public Sub OptionsShowTheFileAndCompactIt()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = RecordTests.StartWithBooks()
                   Dim options As renrevik.frmDB = OpenOptions(main)
                   Assert.Equal(ProgramFolder & "data.sdf", options.txtDb_Current.Text)
                   Assert.Equal("3", options.lblDB_Records.Text)
                   ' The label is expected to show the size in whole kilobytes as CInt rounds it,
                   ' for example 20992 bytes / 1024 = 20.5, which rounds half to even to 20,
                   ' giving "20K".
                   Assert.Equal(CInt(New IO.FileInfo(ProgramFolder & "data.sdf").Length / 1024) & "K", options.lblDB_Size.Text)

                   ' Removing any earlier backup first lets the later check prove that this
                   ' compaction wrote the backup.
                   IO.File.Delete(ProgramFolder & "bk_data.sdf")
                   Messages.Clear()
                   Click(options.btnDB_Compact)
                   ' Exactly one message is expected, so compacting must not raise any other box.
                   Assert.Equal({"Database backed up and compacted successfully!"}, Messages)
                   Assert.True(IO.File.Exists(ProgramFolder & "bk_data.sdf"))
                   Assert.False(IO.File.Exists(ProgramFolder & "data.sdf.tmp"))
                   Assert.Equal(3L, Count("tRecords"))
                   Assert.Equal("3", options.lblDB_Records.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub PurgeKeepsTheLookupsOrRebuildsTheFile()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = RecordTests.StartWithBooks()
                   Dim options As renrevik.frmDB = OpenOptions(main)
                   ' The purge confirmation is a Yes/No box, and this "No" declines it, so no
                   ' records are removed; later purges get the default "Yes".
                   Answers.Enqueue("No")
                   Click(options.btnDb_Purge)
                   Assert.Equal(3L, Count("tRecords"))

                   ' Click runs the check box's own click handler, and setting Checked afterwards
                   ' fixes the state whether or not that click toggled it.
                   Click(options.cbxDB_Keep)
                   options.cbxDB_Keep.Checked = True
                   Click(options.btnDb_Purge)
                   Assert.Equal(0L, Count("tRecords"))
                   ' Keeping the lookups leaves the sample categories in place while the records
                   ' go.
                   Assert.Equal(CLng(renrevik.gvCategorySamples.Length), Count("tCategory"))
                   Assert.Equal("0", options.lblDB_Records.Text)

                   ' With neither keep nor samples, the file is expected to hold only the "<NA>"
                   ' placeholder rows, one per lookup table.
                   options.cbxDB_Keep.Checked = False
                   options.cbxDB_Sample.Checked = False
                   Click(options.btnDb_Purge)
                   Assert.Equal(1L, Count("tCategory"))
                   Assert.Equal("<NA>", Sql("Select iDescription from tType"))

                   ' With samples chosen, the rate table is refilled to the sample count, and
                   ' loans stay empty.
                   options.cbxDB_Sample.Checked = True
                   Click(options.btnDb_Purge)
                   Assert.Equal(CLng(renrevik.gvRateSamples.Length), Count("tRate"))
                   Assert.Equal(0L, Count("tLoan"))
               End Sub)
    End Sub

    <Fact>
    Public Sub PathMovesTheFileUntilDefault()
        Ui.Run(Sub()
                   Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "renrevik-path")
                   IO.Directory.CreateDirectory(folder)
                   Dim moved As String = IO.Path.Combine(folder, "books.sdf")
                   ' Deleting the target left by an earlier run lets the existence check prove
                   ' that the move created it.
                   IO.File.Delete(moved)
                   Dim main As renrevik.frmMain = RecordTests.StartWithBooks()
                   Dim options As renrevik.frmDB = OpenOptions(main)
                   ' The queued path is typed into the file dialog by the UI helper, which then
                   ' presses its save button.
                   Answers.Enqueue(moved)
                   Click(options.btnDB_Path)
                   Assert.Equal(moved, options.txtDb_Current.Text)
                   Assert.True(IO.File.Exists(moved))
                   ' The file must be gone from the program folder, so the path change moves the
                   ' database rather than copying it.
                   Assert.False(IO.File.Exists(ProgramFolder & "data.sdf"))

                   ' The next start opens it there
                   main = StartProgram(keepFiles:=True)
                   Assert.Equal(moved, renrevik.gvCurrentDatabase)
                   Assert.Equal(3L, Count("tRecords"))

                   ' A file of that name already there is refused
                   options = OpenOptions(main)
                   ' An empty file is enough to stand for an existing database of the chosen name.
                   IO.File.WriteAllText(IO.Path.Combine(folder, "other.sdf"), "")
                   Messages.Clear()
                   Answers.Enqueue(IO.Path.Combine(folder, "other.sdf"))
                   Click(options.btnDB_Path)
                   Assert.Contains("Database with similar name found in this location." & Chr(13) & "Request aborted.", Messages)
                   ' After the refusal, the current database must still be the moved file.
                   Assert.Equal(moved, renrevik.gvCurrentDatabase)

                   ' Default moves the file back into the program folder, and the restart after it
                   ' must open it from there with all three records.
                   Click(options.btnDb_Default)
                   Assert.Equal(ProgramFolder & "data.sdf", options.txtDb_Current.Text)
                   Assert.True(IO.File.Exists(ProgramFolder & "data.sdf"))
                   main = StartProgram(keepFiles:=True)
                   Assert.Equal(ProgramFolder & "data.sdf", renrevik.gvCurrentDatabase)
                   Assert.Equal(3L, Count("tRecords"))
               End Sub)
    End Sub

    ''' <summary>
    ''' Writes an import file to the temp folder, opens the import form and picks that file through
    ''' its file dialog; the path is queued before the click so the dialog finds it.
    ''' </summary>
    Private Shared Function OpenImport(ByVal main As renrevik.frmMain, ByVal lines As String) As renrevik.frmImport
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "renrevik-import.txt")
        ' The first line is a header, as an export writes it
        IO.File.WriteAllText(file, "Title,Author,Publisher," & vbLf & lines)
        Click(main.mitImport)
        Dim import As renrevik.frmImport = Application.OpenForms.OfType(Of renrevik.frmImport)().Last()
        Answers.Enqueue(file)
        Click(import.btnInOut_File)
        Return import
    End Function

    <Fact>
    Public Sub ImportTestsThenAddsARecordALine()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   ' Fields are separated by "|" with a trailing separator on each line. The
                   ' second line names a type, category and rate that are not in the lookups and
                   ' leaves every later field empty.
                   Dim import As renrevik.frmImport = OpenImport(main,
                       "Emma|Austen|Penguin|Paperback|Fiction|Good|isbn1|1|2|3|12.5|20|1815|474|Shelf A|Remarks|Search|" & vbLf &
                       "Walden|Thoreau|Dover|Scroll|Nowhere|Great||||||||||||" & vbLf)
                   import.cboInOut_Seperator.SelectedItem = "|"
                   Messages.Clear()
                   Click(import.btnInOut_Test)
                   ' A test run reports the lines it processed but writes nothing, which the
                   ' record count of 0 confirms.
                   Assert.Equal({"Test Importation completed successfully!" & Chr(13) & "Lines processed:2"}, Messages)
                   Assert.Equal(0L, Count("tRecords"))

                   Click(import.btnInOut_Act)
                   Assert.Equal("Importation completed successfully!" & Chr(13) & "Records imported:2", Messages.Last())
                   Assert.Equal(2L, Count("tRecords"))
                   ' Joining the record with its type, category and rate rows shows that each file
                   ' field landed in its column in file order and that known lookups were matched
                   ' by description.
                   Assert.Equal("Emma Austen Penguin Paperback Fiction Good isbn1 1 2 3 12.5 20 1815 474 Shelf A Remarks Search",
                                Sql("Select iTitle||' '||iAuthor||' '||iPublisher||' '||T.iDescription||' '||C.iDescription||' '||X.iDescription||' '||" &
                                    "iISBN||' '||iEdition||' '||iIssue||' '||iVolume||' '||iCost||' '||iValue||' '||iPublished||' '||iPages||' '||" &
                                    "iLocation||' '||iRemarks||' '||iSearch From tRecords R,tType T,tCategory C,tRate X Where T.iTypeId=R.iTypeId and " &
                                    "C.iCategoryId=R.iCategoryId and X.iRateId=R.iRateId and iTitle='Emma'"))
                   ' Lookups not on file fall back to id 1, "<NA>"
                   Assert.Equal("1 1 1", Sql("Select iTypeId||' '||iCategoryId||' '||iRateId from tRecords Where iTitle='Walden'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportReadsOnlyTheChosenFieldsAndReportsABadLine()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Dim import As renrevik.frmImport = OpenImport(main, "Emma~Austen~474" & vbLf & "Walden~Thoreau~99999" & vbLf)
                   ' Only Title stays checked at first; Author and Pages are then checked, so the
                   ' three "~" fields map to title, author and pages.
                   For Each box As CheckBox In import.pnlInOut.Controls.OfType(Of CheckBox)()
                       If box IsNot import.cbxInOut_Title Then box.Checked = False
                   Next
                   import.cbxInOut_Author.Checked = True
                   import.cbxInOut_Pages.Checked = True
                   import.cboInOut_Seperator.SelectedItem = "~"
                   Messages.Clear()
                   Click(import.btnInOut_Act)
                   Assert.Equal({"An error has been encountered." & Chr(13) & " Check format, sequence and number of fields. " & Chr(13) & " Line No:2"}, Messages)
                   ' The first line is still stored, with only the chosen fields filled.
                   Assert.Equal("Austen 474", Sql("Select iAuthor||' '||iPages from tRecords Where iTitle='Emma'"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportRefusesMissingFileOrSeparator()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Click(main.mitImport)
                   Dim import As renrevik.frmImport = Application.OpenForms.OfType(Of renrevik.frmImport)().Last()
                   Messages.Clear()
                   ' Without a path, both buttons ask for a file first; once a path is typed
                   ' straight into the box, both ask for a separator instead, giving four messages
                   ' in this order.
                   Click(import.btnInOut_Act)
                   Click(import.btnInOut_Test)
                   import.txtInOut_Path.Text = "/tmp/renrevik-import.txt"
                   Click(import.btnInOut_Act)
                   Click(import.btnInOut_Test)
                   Assert.Equal({"Please select file to import.", "Please select file to test.",
                                 "Please select file seperator.", "Please select file seperator."}, Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub RegistrationRefusesEveryCode()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Click(main.mitAbout)
                   Messages.Clear()
                   ' This answer fills the input box that asks for the code.
                   Answers.Enqueue("ABCD-1234")
                   Click(main.btn_Registration)
                   ' There are three messages: the instructions, the input box's prompt, which the
                   ' UI helper records from its label, and the refusal.
                   Assert.Equal(3, Messages.Count)
                   Assert.StartsWith("Registration code is included in your purchase confirmation", Messages(0))
                   Assert.Equal("Registration code", Messages(1))
                   Assert.Equal("Incorrect registration code", Messages(2))
                   Assert.True(renrevik.gvDemoVersion)
                   Assert.StartsWith("Trial Version (", main.lblAbout.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Ages the trial marker past the limit for one start, then gives it back its own time. Mono
    ''' reads a file's creation time as the older of its write and change times.
    ''' </summary>
    Private Shared Sub StartExpired(ByVal answer As String, ByVal code As String)
        ' The settings file is the trial marker; its path has its backslashes turned into forward
        ' slashes so the file calls find it.
        Dim marker As String = renrevik.Setting.GetFileName().Replace("\", "/")
        ' The real creation time is saved so that the Finally block can restore it.
        Dim made As Date = IO.File.GetCreationTime(marker)
        ' Forty days back is past the 30-day trial that a first start reports, so this start sees
        ' the trial as expired.
        IO.File.SetLastWriteTime(marker, Now.AddDays(-40))
        Try
            Dim main As renrevik.frmMain
            ' Answers are queued before the start because the expiry prompt appears during
            ' startup; the second run lets pending closes finish before the checks.
            Ui.Run(Sub()
                       Answers.Enqueue(answer)
                       If code IsNot Nothing Then Answers.Enqueue(code)
                       main = StartProgram(keepFiles:=True)
                   End Sub)
            Ui.Run(Sub()
                       Application.DoEvents()
                       ' Only the last trial message counts here, since other boxes may follow it.
                       Assert.StartsWith("Trial period has expired.", Messages.Last(Function(m) m.StartsWith("Trial") OrElse m.StartsWith("You have")))
                       If code IsNot Nothing Then Assert.Equal("Incorrect registration code", Messages.Last())
                       Assert.False(main.Visible)
                   End Sub)
        Finally
            ' Restoring the time in Finally keeps later starts inside the trial even if an
            ' assertion fails.
            IO.File.SetLastWriteTime(marker, made)
        End Try
    End Sub

    <Fact>
    Public Sub AnExpiredTrialClosesTheProgram()
        ' "No" declines registration at expiry; "Yes" leads to the code prompt, and that code is
        ' refused, so the program closes either way.
        StartExpired("No", Nothing)
        StartExpired("Yes", "ABCD-1234")
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Click(main.mitExit)
                   ' The program either disposes the main form or hides it, and the test accepts
                   ' both.
                   Assert.True(main.IsDisposed OrElse Not main.Visible)
               End Sub)
    End Sub

End Class
