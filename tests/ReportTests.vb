''' <summary>
''' The report generator, frmGen, driven through its own controls.
''' </summary>
Public Class ReportTests

    Private Shared Function OpenGenerator(ByVal main As renrevik.frmMain) As renrevik.frmGen
        ' The menu item opens a generator form. The newest open frmGen is taken as the one just
        ' shown.
        Click(main.mitReport)
        Return Application.OpenForms.OfType(Of renrevik.frmGen)().Last()
    End Function

    ''' <summary>
    ''' All five combo boxes are set before Generate. The placeholder entries stand for an unused
    ''' second series or calculation.
    ''' </summary>
    Private Shared Sub Choose(ByVal gen As renrevik.frmGen, ByVal cal1 As String, ByVal ser1 As String, _
                              ByVal cal2 As String, ByVal ser2 As String, ByVal group As String)
        gen.cboGen_Cal1.SelectedItem = cal1
        gen.cboGen_Ser1.SelectedItem = ser1
        gen.cboGen_Cal2.SelectedItem = cal2
        gen.cboGen_Ser2.SelectedItem = ser2
        gen.cboGen_Grp.SelectedItem = group
        Click(gen.btnGenerate)
    End Sub

    Private Shared Function Rows(ByVal gen As renrevik.frmGen) As List(Of String)
        ' Each list item becomes its sub-item texts joined by spaces, for example "A Fiction 3
        ' 1948": letter, group, series 1, series 2.
        Return gen.ListView.Items.Cast(Of ListViewItem)().Select(
            Function(item) String.Join(" ", item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToList()
    End Function

    ''' <summary>
    ''' Paints the chart panel, as the form does, into a picture.
    ''' </summary>
    Private Shared Function Chart(ByVal gen As renrevik.frmGen) As Drawing.Bitmap
        ' The form's own paint handler runs on a 240 by 220 bitmap, so chart pixels can be checked
        ' without showing the panel on screen.
        Dim picture As New Drawing.Bitmap(240, 220)
        Using canvas As Drawing.Graphics = Drawing.Graphics.FromImage(picture)
            Invoke(gen, "pnlGfx_Paint", gen.pnlGfx, New PaintEventArgs(canvas, New Drawing.Rectangle(0, 0, 240, 220)))
        End Using
        Return picture
    End Function

    Private Shared Function IsColour(ByVal picture As Drawing.Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal colour As Drawing.Color) As Boolean
        ' Colours are compared as ARGB, so alpha must match as well as red, green and blue.
        Return picture.GetPixel(x, y).ToArgb() = colour.ToArgb()
    End Function

    <Fact>
    Public Sub GeneratesListsAndChartsFromMainData()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = RecordTests.StartWithBooks()
                   RecordTests.AddRecord(main, "Persuasion", "Austen", "Paperback", "Fiction", "Good", "8", "249", "1817")
                   Dim gen As renrevik.frmGen = OpenGenerator(main)
                   Assert.True(ToolbarClear(gen, gen.tbrGen))
                   Assert.True(gen.rbtMain.Checked)
                   Assert.Equal({"<Select Calculation>", "Count", "Sum", "Max", "Min", "Avg"}, gen.cboGen_Cal1.Items.Cast(Of String)())
                   gen.cboGen_Cal1.SelectedItem = "Count"
                   ' Count offers 18 series, while Sum is limited to the four numeric fields
                   ' listed below.
                   Assert.Equal(18, gen.cboGen_Ser1.Items.Count)
                   gen.cboGen_Cal1.SelectedItem = "Sum"
                   Assert.Equal({"<Select Series>", "Cost", "Value", "Published", "Pages"}, gen.cboGen_Ser1.Items.Cast(Of String)())
                   Assert.Equal({"<Select Group Field>", "Title", "Author", "Publisher", "Type", "Category", "Rate", "ISBN", "Edition",
                                 "Issue", "Volume", "Location", "Search", "Remarks"}, gen.cboGen_Grp.Items.Cast(Of String)())

                   Messages.Clear()
                   ' Fiction holds War and Peace, Emma and Persuasion, so the count is 3 and the
                   ' pages are 1225 + 474 + 249 = 1948. Reference holds Walden alone: 1 and 352.
                   Choose(gen, "Count", "Title", "Sum", "Pages", "Category")
                   Assert.Equal({"Report generated successfully!"}, Messages)
                   Assert.Equal("A Fiction 3 1948", Rows(gen)(0))
                   Assert.Equal("B Reference 1 352", Rows(gen)(1))
                   Assert.Equal(10, Rows(gen).Count)

                   ' Bars: Series 2 in blue beside Series 1 in red, scaled to the largest figure shown
                   Dim picture As Drawing.Bitmap = Chart(gen)
                   ' These points sample bar areas. Turning the red-only view on and then the blue
                   ' view on again swaps which colour appears at x 35 and x 25.
                   Assert.True(IsColour(picture, 35, 100, Drawing.Color.Blue))
                   Assert.False(IsColour(picture, 25, 100, Drawing.Color.Red))
                   Click(gen.pbxGen_Red)
                   picture = Chart(gen)
                   Assert.False(IsColour(picture, 35, 100, Drawing.Color.Blue))
                   Assert.True(IsColour(picture, 25, 100, Drawing.Color.Red))
                   ' In the red-only view at x 45, a red pixel at y 150 but not at y 100 shows a
                   ' bar whose top lies between those two heights.
                   Assert.True(IsColour(picture, 45, 150, Drawing.Color.Red))
                   Assert.False(IsColour(picture, 45, 100, Drawing.Color.Red))
                   Click(gen.pbxGen_Blue)
                   picture = Chart(gen)
                   Assert.True(IsColour(picture, 35, 100, Drawing.Color.Blue))
                   Assert.False(IsColour(picture, 25, 100, Drawing.Color.Red))
                   Click(gen.pbxGen_All)
                   Click(gen.pbxGen_Line)
                   ' Line mode draws no blue fill at the point a bar covered.
                   Assert.False(IsColour(Chart(gen), 35, 100, Drawing.Color.Blue))

                   Choose(gen, "Sum", "Pages", "<Select Calculation>", "<Select Series>", "Author")
                   ' With one series, Austen sums 474 + 249 = 723. Series 2 shows 0 for every
                   ' group.
                   Assert.Equal({"A Austen 723 0", "B Thoreau 352 0", "C Tolstoy 1225 0"}, Rows(gen).Take(3))

                   ' The toolbar shows the parameters, the list and the chart
                   Invoke(gen, "tbrGen_ButtonClick", gen.tbrGen, New ToolBarButtonClickEventArgs(gen.tbrList))
                   ' Each toolbar button brings its panel to child index 0, the front of the
                   ' form's controls.
                   Assert.Equal(0, gen.Controls.GetChildIndex(gen.pnlList))
                   Invoke(gen, "tbrGen_ButtonClick", gen.tbrGen, New ToolBarButtonClickEventArgs(gen.tbrchart))
                   Assert.Equal(0, gen.Controls.GetChildIndex(gen.pnlGfx))
                   Invoke(gen, "tbrGen_ButtonClick", gen.tbrGen, New ToolBarButtonClickEventArgs(gen.tbrcal))
                   Assert.Equal(0, gen.Controls.GetChildIndex(gen.pnlParam))

                   Click(gen.btnClear)
                   Assert.Empty(Rows(gen))
                   Assert.Equal(0, gen.cboGen_Cal1.SelectedIndex)
                   Assert.Equal(0, gen.cboGen_Grp.SelectedIndex)
                   ' After Clear, the paint leaves this pixel with alpha 0, the bitmap's untouched
                   ' transparent state.
                   Assert.Equal(0, Chart(gen).GetPixel(35, 100).A)
               End Sub)
    End Sub

    <Fact>
    Public Sub LineJoinsAllTenGroups()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   ' Ten authors, A through J, each get one book, so a count by author gives ten
                   ' groups of 1.
                   For Each author As String In "ABCDEFGHIJ"
                       RecordTests.AddRecord(main, "Book " & author, author, "Paperback", "Fiction", "Good")
                   Next
                   Dim gen As renrevik.frmGen = OpenGenerator(main)
                   Choose(gen, "Count", "Title", "<Select Calculation>", "<Select Series>", "Author")
                   Click(gen.pbxGen_Line)
                   Dim picture As Drawing.Bitmap = Chart(gen)
                   ' Every figure is 1 of a scale of 1, so the line runs flat at the top from A to J
                   Assert.True(IsColour(picture, 195, 9, Drawing.Color.Red))
                   ' Both points lie on the flat top run, at y 9.
                   Assert.True(IsColour(picture, 160, 9, Drawing.Color.Red))

                   ' No figure above 0: a negative one stands 1 px above the axis
                   RecordTests.AddRecord(main, "Book K", "A", "Paperback", "Fiction", "Good", "-5")
                   ' Book K costs -5 and the other books have no cost, so no author's sum is above
                   ' 0.
                   Choose(gen, "Sum", "Cost", "<Select Calculation>", "<Select Series>", "Author")
                   ' The test expects the negative figure drawn at y 169 in line mode, with a
                   ' black pixel there once bars are chosen.
                   Assert.True(IsColour(Chart(gen), 25, 169, Drawing.Color.Red))
                   Click(gen.pbxGen_Bar)
                   Assert.Equal(Drawing.Color.Black.ToArgb(), Chart(gen).GetPixel(27, 169).ToArgb())
               End Sub)
    End Sub

    <Fact>
    Public Sub GeneratesFromLoanHistory()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = RecordTests.StartWithBooks()
                   ' Each tuple gives a book row, a borrower and the loan length in days ending
                   ' today: Ann 5 and 10, Bob 3. Each loan is marked returned.
                   For Each loan In {Tuple.Create(0, "Ann", 5), Tuple.Create(1, "Bob", 3), Tuple.Create(2, "Ann", 10)}
                       LoanTests.LendOut(main, loan.Item1, loan.Item2, Today.AddDays(-loan.Item3), Today)
                       Click(main.btnLoan_Returned)
                   Next
                   Dim gen As renrevik.frmGen = OpenGenerator(main)
                   Click(gen.rbtLoan)
                   Assert.Equal({"<Select Group Field>", "Title", "Owner", "ToWhom"}, gen.cboGen_Grp.Items.Cast(Of String)())
                   Choose(gen, "Sum", "LoanDays", "Count", "Title", "ToWhom")
                   ' Grouping by borrower gives Ann 5 + 10 = 15 days over 2 loans, and Bob 3 days
                   ' over 1.
                   Assert.Equal({"A Ann 15 2", "B Bob 3 1"}, Rows(gen).Take(2))
                   ' Switching back to main data empties the list and restores the main group
                   ' fields.
                   Click(gen.rbtMain)
                   Assert.Empty(Rows(gen))
                   Assert.Contains("Category", gen.cboGen_Grp.Items.Cast(Of String)())
               End Sub)
    End Sub

    <Fact>
    Public Sub RefusesMissingChoices()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Tool(main, main.tbbNext)
                   ' Here the generator is opened from the toolbar rather than the menu.
                   Tool(main, main.tbbreport)
                   Dim gen As renrevik.frmGen = Application.OpenForms.OfType(Of renrevik.frmGen)().Last()
                   Messages.Clear()
                   ' Each click lacks one choice, and the four messages are asserted in click
                   ' order.
                   Click(gen.btnGenerate)
                   gen.cboGen_Cal1.SelectedItem = "Count"
                   Click(gen.btnGenerate)
                   gen.cboGen_Ser1.SelectedItem = "Title"
                   gen.cboGen_Cal2.SelectedItem = "Max"
                   Click(gen.btnGenerate)
                   gen.cboGen_Ser2.SelectedItem = "Pages"
                   Click(gen.btnGenerate)
                   Assert.Equal({"At least one Calculation and Series must be selected.", "Please select Series 1.",
                                 "Please select Series 2.", "Please select Group."}, Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub ChoicesAreListsThatTakeNoTypedText()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = RecordTests.StartWithBooks()
                   Dim gen As renrevik.frmGen = OpenGenerator(main)
                   gen.cboGen_Cal1.SelectedItem = "Count"
                   gen.cboGen_Ser1.SelectedItem = "Title"
                   gen.cboGen_Grp.SelectedItem = "Title"
                   For Each box As ComboBox In {gen.cboGen_Cal1, gen.cboGen_Ser1, gen.cboGen_Grp}
                       ' Typing partial text into each list-style box does not change the chosen
                       ' items, and Generate still succeeds with them.
                       box.Text = "Titl"
                   Next
                   Assert.Equal({"Count", "Title", "Title"}, {gen.cboGen_Cal1.Text, gen.cboGen_Ser1.Text, gen.cboGen_Grp.Text})
                   Messages.Clear()
                   Click(gen.btnGenerate)
                   Assert.Equal({"Report generated successfully!"}, Messages)
               End Sub)
    End Sub

End Class
