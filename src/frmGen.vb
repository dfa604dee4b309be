''' <summary>
''' Builds a report and chart screen over one of two field tables: the main records or the loan
''' history. The chosen table fills the shared gvField/gvLabel/gvType arrays, and the combo boxes
''' are built from those arrays. MyFields maps each combo position back to a 1-based field number.
''' Generate checks the selections, resets the shared report arrays and passes the mapped field
''' numbers to gfReport. On success the ten result rows fill the list and DoChart is set, so the
''' graph panel draws from the same shared results on its next paint, in bar or line form and with
''' either or both series.
''' </summary>
Public Class frmGen

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Rows 2, 3 and 4 map positions in the Series 1, Series 2 and Group combos to field numbers;
    ''' row 1 is only ever cleared. Slot 0 lines up with each combo's placeholder item and stays 0.
    ''' For example, with the main table and a non-count calc, Series 1 lists Cost, Value, Published
    ''' and Pages, so MyFields(2, 2) = 12, the Value field.
    ''' </summary>
    Dim MyFields(4, 18) As Integer  ' store field details of selected fields
    ''' <summary>
    ''' Set only by PopulateView after a successful report; every reset path clears it, so the graph
    ''' panel stays blank until new results exist.
    ''' </summary>
    Dim DoChart As Boolean = False  ' whether chart or report should be generated
    ''' <summary>
    ''' "B" draws bars; any other value, in practice "L", draws lines.
    ''' </summary>
    Dim GraphType As String = "B" ' bar/line graph
    Dim ShowSeries1 As Boolean = True ' whether to show Series 1 values
    Dim ShowSeries2 As Boolean = True ' whether to show Series 2 values

    Private Sub frmGen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The field table must be loaded before PopulateCombo reads gvFieldCnt and gvType.
        pChartMain()

        cboGen_Ser1.Items.Add("<Select Series>")
        cboGen_Ser2.Items.Add("<Select Series>")
        cboGen_Ser1.SelectedIndex = 0
        cboGen_Ser2.SelectedIndex = 0
        ' Selecting the first Calc entry runs its SelectedIndexChanged handler when the index
        ' changes, which rebuilds the matching Series combo with only its placeholder.
        cboGen_Cal1.SelectedIndex = 0
        cboGen_Cal2.SelectedIndex = 0

        Call DrawView()

        Call ShowWaitCursor(False)
        ' Can close the form straight away if the loaded table has no groupable text field.
        Call PopulateCombo()

    End Sub

    Private Sub pnlGfx_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlGfx.Paint
        ' Chart calls run in a fixed order: axes first, then bars or lines for the visible series,
        ' then the key drawn over them.
        If DoChart Then
            ' set up for relevant graph type ################################################################################
            Chart.XYSetup(e, True)
            If GraphType = "B" Then
                Chart.MapValues_Bar(e, ShowSeries1, ShowSeries2)
            Else
                Chart.MapValues_Line(e, ShowSeries1, ShowSeries2)
            End If
            Chart.XYKey(e, ShowSeries1, ShowSeries2)
        End If
    End Sub

    Private Sub pnlParam_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlParam.Paint

        Dim myPen As New Pen(Color.Black)
        ' Three separators across the parameter panel at y = 93, 144 and 171, from x = 5 to 232.
        e.Graphics.DrawLine(myPen, 5, 93, 232, 93)
        e.Graphics.DrawLine(myPen, 5, 144, 232, 144)
        e.Graphics.DrawLine(myPen, 5, 171, 232, 171)
        myPen.Dispose()

    End Sub

    Private Sub PopulateCombo()

        ' Purpose: Populates the combo box with database column names. ##############################################################
        ' Compatibility: CE.NET ######################################################################################################

        Dim x, z As Int16

        ' clear array
        Call ClearArray(1) ' Calcs fields
        ' Stays False unless at least one field has type 0 or 5, the only types allowed as a
        ' group.
        Dim Flag As Boolean = False

        ' clear array
        Call ClearArray(4) ' Group field array
        x = 0

        ' populate group combo
        cboGen_Grp.Items.Clear()
        Call cboGen_Grp.Items.Add("<Select Group Field>")
        For z = 1 To gvFieldCnt
            If gvType(z) = 0 Or gvType(z) = 5 Then  ' 0/5 = string
                x = x + 1
                Call cboGen_Grp.Items.Add(gvLabel(z))
                ' x counts only the accepted fields, so combo position x maps to field z even when
                ' other fields are skipped between them.
                MyFields(4, x) = z
                Flag = True
            End If
        Next z
        ' Position 0 is the placeholder, which btnGenerate treats as no group chosen.
        cboGen_Grp.SelectedIndex = 0

        ' Condition: Flag identifies report generator error. ###################################################################
        If Flag = False Then
            MsgBox("Report generator cannot be used due to limitations of current selected database")
            ' Closing from inside Load or a radio click ends the screen, so nothing can be
            ' generated against a table with no group field.
            Close()
        End If

    End Sub

    Private Sub cboGen_Cal1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGen_Cal1.SelectedIndexChanged

        cboGen_Ser1.Items.Clear()
        cboGen_Ser1.Items.Add("<Select Series>")

        ' Old mappings from the previous calc are zeroed so no stale field number stays past the
        ' new list's end.
        Call ClearArray(2) ' Series fieldname

        Dim x, z As Int16
        ' add Series array to combo box for this Calc
        If cboGen_Cal1.SelectedIndex = 1 Then ' count - add all fields
            For x = 1 To gvFieldCnt
                Call cboGen_Ser1.Items.Add(gvLabel(x))
                ' Identity mapping: combo position x holds field x.
                MyFields(2, x) = x
            Next x
        ElseIf cboGen_Cal1.SelectedIndex > 1 Then ' other - add numeric fields
            z = 0
            For x = 1 To gvFieldCnt
                If gvType(x) = 2 Or gvType(x) = 4 Then
                    cboGen_Ser1.Items.Add(gvLabel(x))
                    z = z + 1
                    ' z follows the combo position, which here differs from the field number x.
                    MyFields(2, z) = x
                End If
            Next x
        End If
        cboGen_Ser1.SelectedIndex = 0

    End Sub

    Private Sub cboGen_Cal2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGen_Cal2.SelectedIndexChanged

        cboGen_Ser2.Items.Clear()
        cboGen_Ser2.Items.Add("<Select Series>")

        ' Same scheme as Series 1, using row 3 of MyFields and the second Calc and Series combos.
        Call ClearArray(3) ' Series_2 fieldname

        Dim x, z As Int16
        ' add Series_2 array to combo box for this Calc
        If cboGen_Cal2.SelectedIndex = 1 Then ' count - add all fields
            For x = 1 To gvFieldCnt
                Call cboGen_Ser2.Items.Add(gvLabel(x))
                MyFields(3, x) = x
            Next x
        ElseIf cboGen_Cal2.SelectedIndex > 1 Then ' other - add numeric fields
            z = 0
            For x = 1 To gvFieldCnt
                If gvType(x) = 2 Or gvType(x) = 4 Then
                    cboGen_Ser2.Items.Add(gvLabel(x))
                    z = z + 1
                    MyFields(3, z) = x
                End If
            Next x
        End If
        cboGen_Ser2.SelectedIndex = 0

    End Sub

    Private Sub ClearArray(ByVal x As Int16)

        Dim myCnt As Int16
        ' initialise myField, to hold fields selected for report column definitions
        For myCnt = 0 To 18
            ' Assigning Nothing to an Integer stores 0, so the whole row, slot 0 included, reads
            ' as "no field".
            MyFields(x, myCnt) = Nothing
        Next

    End Sub

    Private Sub DrawView()

        Dim colHead1 As New System.Windows.Forms.ColumnHeader
        Dim colHead2 As New System.Windows.Forms.ColumnHeader
        Dim colHead3 As New System.Windows.Forms.ColumnHeader
        Dim colHead4 As New System.Windows.Forms.ColumnHeader
        ' Widths total 224 pixels; the first, untitled column holds the row letter.
        colHead1.Width = 15
        colHead1.Text = ""
        colHead2.Width = 99
        colHead2.Text = "Group"
        colHead3.Width = 55
        colHead3.Text = "Val 1"
        colHead4.Width = 55
        colHead4.Text = "Val 2"
        ListView.Columns.Add(colHead1)
        ListView.Columns.Add(colHead2)
        ListView.Columns.Add(colHead3)
        ListView.Columns.Add(colHead4)
        ListView.HeaderStyle = ColumnHeaderStyle.Nonclickable

    End Sub

    Private Sub PopulateView()

        Dim x As Int16

        ListView.Items.Clear()
        Dim letter As String = "ABCDEFGHIJ"

        ' populate screen with Report data
        For x = 1 To 10
            Dim LVItem As New System.Windows.Forms.ListViewItem
            Dim LVItemSub1 As New System.Windows.Forms.ListViewItem.ListViewSubItem
            Dim LVItemSub2 As New System.Windows.Forms.ListViewItem.ListViewSubItem
            Dim LVItemSub3 As New System.Windows.Forms.ListViewItem.ListViewSubItem
            LVItemSub1.Text = gvReportGroups(x)
            LVItemSub2.Text = gvReportValues(1, x)
            LVItemSub3.Text = gvReportValues(2, x)
            LVItem.SubItems.Add(LVItemSub1)
            LVItem.SubItems.Add(LVItemSub2)
            LVItem.SubItems.Add(LVItemSub3)
            ' Labels rows A to J by position, for example x = 3 gives "C".
            LVItem.Text = Mid(letter, x, 1)
            ListView.Items.Add(LVItem)
        Next
        ' The chart is not repainted here; it uses these results the next time pnlGfx paints.
        DoChart = True

    End Sub

    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click

        Dim x As Int16

        'reset Report values
        For x = 0 To 10
            gvReportValues(1, x) = 0
            gvReportValues(2, x) = 0
            gvReportGroups(x) = 0
        Next x
        gvReportSeries(1) = ""
        gvReportSeries(2) = ""
        ListView.Items.Clear()
        DoChart = False

        ' Condition: At least one series must be selected for graph generation. ####################################################
        If cboGen_Cal1.SelectedIndex = 0 And _
                cboGen_Cal2.SelectedIndex = 0 Then
            MsgBox("At least one Calculation and Series must be selected.")
            cboGen_Cal1.Focus()
            Exit Sub
        End If

        ' Condition: If Calc selected then series must also be selected. ###########################################################
        If cboGen_Cal1.SelectedIndex > 0 And _
        cboGen_Ser1.SelectedIndex = 0 Then
            MsgBox("Please select Series 1.")
            cboGen_Ser1.Focus()
            Exit Sub
        End If

        ' Condition: If Calc selected then series must also be selected. ###########################################################
        If cboGen_Cal2.SelectedIndex > 0 And _
        cboGen_Ser2.SelectedIndex = 0 Then
            MsgBox("Please select Series 2.")
            cboGen_Ser2.Focus()
            Exit Sub
        End If


        ' Condition: Group must be selected. ##################################################################################
        If cboGen_Grp.SelectedIndex = 0 Then
            MsgBox("Please select Group.")
            cboGen_Grp.Focus()
            Exit Sub
        End If

        ' Description: Prepare report criteria for database read. ##############################################################

        ' set up report criteria
        Dim CalcType1 As String
        Dim CalcType2 As String

        ' An unused calc is passed as an empty string. Its Series combo then holds only the
        ' placeholder, so MyFields gives 0 for it.
        If cboGen_Cal1.SelectedIndex > 0 Then
            CalcType1 = cboGen_Cal1.Text
        Else
            CalcType1 = ""
        End If
        If cboGen_Cal2.SelectedIndex > 0 Then
            CalcType2 = cboGen_Cal2.Text
        Else
            CalcType2 = ""
        End If

        ' Condition: If report generated go to View. ###########################################################################
        If gfReport(0, "", "", _
        CalcType1, MyFields(2, cboGen_Ser1.SelectedIndex), _
        CalcType2, MyFields(3, cboGen_Ser2.SelectedIndex), _
        MyFields(4, cboGen_Grp.SelectedIndex)) = True Then
            Call PopulateView()
            ' Series names are saved only after a successful report, taken from the combo text at
            ' that moment.
            gvReportSeries(1) = cboGen_Ser1.Text
            gvReportSeries(2) = cboGen_Ser2.Text
            MsgBox("Report generated successfully!")
        End If

    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        Dim x As Int16
        ' Resetting the Calc combos rebuilds both Series lists with only their placeholder,
        ' through their change handlers.
        cboGen_Cal1.SelectedIndex = 0
        cboGen_Cal2.SelectedIndex = 0
        cboGen_Ser2.SelectedIndex = 0
        cboGen_Grp.SelectedIndex = 0
        cboGen_Ser1.SelectedIndex = 0

        'reset Report values
        For x = 0 To 10
            gvReportValues(1, x) = 0
            gvReportValues(2, x) = 0
            gvReportGroups(x) = 0
        Next x
        gvReportSeries(1) = ""
        gvReportSeries(2) = ""
        ListView.Items.Clear()
        DoChart = False
        ' Forces a repaint, which draws nothing now that DoChart is False.
        pnlGfx.Refresh()

    End Sub

    Private Sub pbxGen_Bar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxGen_Bar.Click
        GraphType = "B"
        pnlGfx.Refresh()
    End Sub

    Private Sub pbxGen_Blue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxGen_Blue.Click
        ' Shows only Series 2; the Red button does the reverse and All shows both.
        ShowSeries1 = False
        ShowSeries2 = True
        pnlGfx.Refresh()
    End Sub

    Private Sub pbxGen_Line_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxGen_Line.Click
        GraphType = "L"
        pnlGfx.Refresh()
    End Sub

    Private Sub pbxGen_Red_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxGen_Red.Click
        ShowSeries1 = True
        ShowSeries2 = False
        pnlGfx.Refresh()
    End Sub

    Private Sub pbxGen_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxGen_All.Click
        ShowSeries1 = True
        ShowSeries2 = True
        pnlGfx.Refresh()
    End Sub

#Region " ToolBar Buttons "

    Private Sub pbxGen_All_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxGen_All.MouseDown
        ' Hides the picture box while the mouse button is held; MouseUp shows it again.
        pbxGen_All.Visible = False
    End Sub

    Private Sub pbxGen_All_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxGen_All.MouseUp
        pbxGen_All.Visible = True
    End Sub

    Private Sub pbxGen_Bar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxGen_Bar.MouseDown
        pbxGen_Bar.Visible = False
    End Sub

    Private Sub pbxGen_Bar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxGen_Bar.MouseUp
        pbxGen_Bar.Visible = True
    End Sub

    Private Sub pbxGen_Blue_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxGen_Blue.MouseDown
        pbxGen_Blue.Visible = False
    End Sub

    Private Sub pbxGen_Blue_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxGen_Blue.MouseUp
        pbxGen_Blue.Visible = True
    End Sub

    Private Sub pbxGen_Line_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxGen_Line.MouseDown
        pbxGen_Line.Visible = False
    End Sub

    Private Sub pbxGen_Line_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxGen_Line.MouseUp
        pbxGen_Line.Visible = True
    End Sub

    Private Sub pbxGen_Red_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxGen_Red.MouseDown
        pbxGen_Red.Visible = False
    End Sub

    Private Sub pbxGen_Red_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbxGen_Red.MouseUp
        pbxGen_Red.Visible = True
    End Sub

#End Region

    Private Sub mitClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    Private Sub tbrGen_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbrGen.ButtonClick
        ' Buttons are picked by position: 0 parameters, 1 list, 2 graph, 3 close.
        Select Case tbrGen.Buttons.IndexOf(e.Button)
            Case 3 ' close
                Me.Close()
            Case 0 ' show fields
                Call ShowPanel(pnlParam)
                ' Generate is shown only on the parameter panel, where its inputs are.
                btnGenerate.Visible = True
            Case 1 ' regen list
                Call ShowPanel(pnlList)
                btnGenerate.Visible = False
            Case 2 ' regen graph
                Call ShowPanel(pnlGfx)
                btnGenerate.Visible = False
        End Select

    End Sub

    Private Sub ShowPanel(ByRef PanelName As System.Windows.Forms.Panel)
        ' The panels share one area; bringing one to the front shows it over the others.
        PanelName.BringToFront()
    End Sub

    Private Sub rbtMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtMain.Click

        ' The field table is swapped first, so any Series lists rebuilt by the Calc resets below,
        ' and the final PopulateCombo, read the new fields.
        pChartMain()
        cboGen_Ser1.SelectedIndex = 0
        cboGen_Ser2.SelectedIndex = 0
        cboGen_Grp.SelectedIndex = 0
        cboGen_Cal1.SelectedIndex = 0
        cboGen_Cal2.SelectedIndex = 0

        Dim x As Int16

        'reset Report values
        For x = 0 To 10
            gvReportValues(1, x) = 0
            gvReportValues(2, x) = 0
            gvReportGroups(x) = 0
        Next x
        gvReportSeries(1) = ""
        gvReportSeries(2) = ""
        ListView.Items.Clear()
        DoChart = False

        ' Rebuilds the Group combo and its MyFields row for the new table; this may close the form
        ' if the table has no text field.
        PopulateCombo()

        pnlGfx.Refresh()
    End Sub

    Private Sub rbtLoan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtLoan.Click

        ' Same reset sequence as the main table, using the four loan-history fields.
        pChartLoan()
        cboGen_Ser1.SelectedIndex = 0
        cboGen_Ser2.SelectedIndex = 0
        cboGen_Grp.SelectedIndex = 0
        cboGen_Cal1.SelectedIndex = 0
        cboGen_Cal2.SelectedIndex = 0

        Dim x As Int16

        'reset Report values
        For x = 0 To 10
            gvReportValues(1, x) = 0
            gvReportValues(2, x) = 0
            gvReportGroups(x) = 0
        Next x
        gvReportSeries(1) = ""
        gvReportSeries(2) = ""
        ListView.Items.Clear()
        DoChart = False

        PopulateCombo()

        pnlGfx.Refresh()

    End Sub
    ''' <summary>
    ''' Report fields of the main data. gvType 0 is text, 2 money, 4 a whole number and 5 a lookup read
    ''' through table t&lt;Field&gt; and column i&lt;Field&gt;Id.
    ''' </summary>
    Private Sub pChartMain()
        gvDBTable = "tRecords"
        ' Restarting the count makes the calls below fill slots 1 to 17, within MyFields' 18
        ' usable columns.
        gvFieldCnt = 0
        pChartField("Title", 0)
        pChartField("Author", 0)
        pChartField("Publisher", 0)
        pChartField("Type", 5)
        pChartField("Category", 5)
        pChartField("Rate", 5)
        pChartField("ISBN", 0)
        pChartField("Edition", 0)
        pChartField("Issue", 0)
        pChartField("Volume", 0)
        pChartField("Cost", 2)
        pChartField("Value", 2)
        pChartField("Published", 4)
        pChartField("Pages", 4)
        pChartField("Location", 0)
        pChartField("Search", 0)
        pChartField("Remarks", 0)
    End Sub

    ''' <summary>
    ''' Report fields of the loan history, the returned loans.
    ''' </summary>
    Private Sub pChartLoan()
        gvDBTable = "tLoanHistory"
        ' Loan history gives four fields; only LoanDays, type 4, can be used with the non-count
        ' calcs.
        gvFieldCnt = 0
        pChartField("Title", 0)
        pChartField("Owner", 0)
        pChartField("ToWhom", 0)
        pChartField("LoanDays", 4)
    End Sub

    Private Sub pChartField(ByVal MyField As String, ByVal MyType As Int16)
        ' Appends at the next 1-based slot; each field's name also serves as its on-screen label.
        gvFieldCnt = gvFieldCnt + 1
        gvField(gvFieldCnt) = MyField
        gvLabel(gvFieldCnt) = MyField
        gvType(gvFieldCnt) = MyType
    End Sub
End Class
