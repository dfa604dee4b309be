' Drives the record screens: browsing and stepping through search results, switching between
' browse, insert and edit modes, saving or deleting a record, running canned enquiries, picking an
' image file and managing loans. The shared string gvInputMode ("Browse", "Insert" or "Edit")
' decides which buttons and panels EnqButtonBrowse or EnqButtonUpdate enable, and it gates the
' combo handlers that keep gvTypeId, gvCategoryid and gvRateId current. btnInput_Update_Click
' passes those ids, gvInputMode and gvRecordId to pUpdateDbDetails and then calls SetBrowse, which
' clears the details and reloads the current grid row. Grid column 18 holds the record id.
' lblSearch_Found and lblLoan_Found hold row counts that bound navigation. Option Strict Off lets
' grid cells, label text and Doubles be assigned to typed variables by implicit conversion.
Option Strict Off
Option Explicit On 
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
	
	#Region "View"

    'End record pointer for view tab
    Private Sub btnView_End_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView_End.Click
        ' lblSearch_Found holds the row count written by the last enquiry. With 5 rows found, End
        ' moves to row index 4.
        If CInt(lblSearch_Found.Text) > 0 Then
            dgdEnquire.CurrentRowIndex = CInt(lblSearch_Found.Text) - 1
            PopulateView(dgdEnquire(dgdEnquire.CurrentRowIndex, 18)) '<-RecordId
        End If
    End Sub

    'Prior record pointer for view tab
    Private Sub btnView_prior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView_prior.Click
        ' Row 0 is the first row, so Prior stops there and does not wrap.
        If dgdEnquire.CurrentRowIndex > 0 Then
            dgdEnquire.CurrentRowIndex -= 1
            PopulateView(dgdEnquire(dgdEnquire.CurrentRowIndex, 18)) '<-RecordId
        End If
    End Sub

    'Next record pointer for view tab
    Private Sub btnView_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView_Next.Click
        ' The upper bound comes from the found count. With a count of 3, index 1 moves to 2, and
        ' at index 2 nothing happens.
        If dgdEnquire.CurrentRowIndex < CInt(lblSearch_Found.Text) - 1 Then
            dgdEnquire.CurrentRowIndex = dgdEnquire.CurrentRowIndex + 1
            PopulateView(dgdEnquire(dgdEnquire.CurrentRowIndex, 18)) '<-RecordId
        End If
    End Sub

    'Set application to browse mode
    Sub SetBrowse()
        ' The details are cleared first, so if the reload below fails the view is left blank
        ' rather than showing stale data.
        ClearViewDetails()
        EnqButtonBrowse()
        gvInputMode = "Browse"
        Try
            ' And evaluates both operands even when no row is current. Any exception from the grid
            ' lookup or from PopulateView is swallowed by the empty Catch, and the view stays
            ' cleared.
            If dgdEnquire.CurrentRowIndex > -1 And Not dgdEnquire(dgdEnquire.CurrentRowIndex, 0) = "" Then
                PopulateView(dgdEnquire(dgdEnquire.CurrentRowIndex, 18))
            End If
        Catch
        End Try
    End Sub

    'Enquiry Screen Buttons
    Sub EnqButtonBrowse()
        ' In browse mode the record actions are enabled and every detail panel is read-only.
        btnInput_Insert.Enabled = True
        btnInput_Delete.Enabled = True
        btnInput_Duplicate.Enabled = True
        btnInput_Edit.Enabled = True
        btnInput_Update.Enabled = False
        btnInput_Cancel.Enabled = False
        pnlDetails_Main.Enabled = False
        pnlDetails_Other.Enabled = False
        pnlDetails_image.Enabled = False
        impMenu.Enabled = False
    End Sub

    ''' <summary>
    ''' This is the exact mirror of EnqButtonBrowse: each control it enables is disabled here, and
    ''' each one it disables is enabled.
    ''' </summary>
    Sub EnqButtonUpdate()
        btnInput_Insert.Enabled = False
        btnInput_Delete.Enabled = False
        btnInput_Duplicate.Enabled = False
        btnInput_Edit.Enabled = False
        btnInput_Update.Enabled = True
        btnInput_Cancel.Enabled = True
        pnlDetails_Main.Enabled = True
        pnlDetails_Other.Enabled = True
        pnlDetails_image.Enabled = True
        impMenu.Enabled = True
    End Sub

    'Set application to insert mode
    Private Sub btnInput_Insert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInput_Insert.Click
        ' Insert begins from empty fields. The lookup ids are refreshed by the combo
        ' SelectedIndexChanged handlers once gvInputMode reads "Insert".
        ClearViewDetails()
        EnqButtonUpdate()
        gvInputMode = "Insert"
        tclDetails.SelectedIndex = 0
        txtDetails_Title.Focus()
    End Sub

    'Screen in browse mode
    Private Sub btnInput_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInput_Cancel.Click
        SetBrowse()
    End Sub

    'Set application to edit mode
    Private Sub btnInput_Edit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInput_Edit.Click, mitPop_Edit.Click

        ' An empty title is taken to mean that no record is loaded.
        If txtDetails_Title.Text = "" Then
            MsgBox("No record to edit.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Exit Sub
        End If

        ShowPanel(pnlPost)
        ' The ids must be re-read from the combo text because the combo handlers store ids only in
        ' Insert or Edit mode, and the view was populated while still in Browse mode.
        gvRateId = fRetrieveId("tRate", "iRateId", cboDetails_Rate.Text, "iDescription")
        gvTypeId = fRetrieveId("tType", "iTypeId", cboDetails_Type.Text, "iDescription")
        gvCategoryid = fRetrieveId("tCategory", "iCategoryId", cboDetails_Category.Text, "iDescription")
        ' btnInput_Update_Click passes this mode on, so it decides whether saving updates the
        ' current record.
        gvInputMode = "Edit"
        EnqButtonUpdate()
        tclDetails.SelectedIndex = 0
        txtDetails_Title.Focus()
    End Sub

    'Delete record
    Private Sub btnInput_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInput_Delete.Click, mitPop_Delete.Click
        ' lvRow stays -1 when no grid row is current; pDBDeleteRecord receives it along with the
        ' record id.
        Dim lvRow As Integer

        If txtDetails_Title.Text = "" Then
            MsgBox("No record to delete.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Exit Sub
        End If

        ' Only Yes deletes.
        If MsgBox("Ok to delete this record?", MsgBoxStyle.YesNo, gvMsgHeader) = MsgBoxResult.Yes Then
            ' AndAlso short-circuits, so the grid cell is never read when no row is current.
            If dgdEnquire.CurrentRowIndex > -1 AndAlso Not dgdEnquire(dgdEnquire.CurrentRowIndex, 0).ToString() = "" Then
                lvRow = dgdEnquire.CurrentRowIndex
            Else
                lvRow = -1
            End If
            ' gvRecordId is the id stored when a grid row was clicked. The screen returns to
            ' browse only if the delete reports success.
            If pDBDeleteRecord(gvRecordId, lvRow) = True Then
                SetBrowse()
            End If
        End If
    End Sub

    'Duplicate record in create mode
    Private Sub btnInput_Duplicate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInput_Duplicate.Click, mitpop_Duplicate.Click

        If txtDetails_Title.Text = "" Then
            MsgBox("No record to duplicate.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Exit Sub
        End If

        ' Duplicate keeps every field's contents and switches the mode to Insert, so the next
        ' Update saves the copied values as a new record.
        ShowPanel(pnlPost)
        ShowWaitCursor(True)
        EnqButtonUpdate()
        ' The ids are re-read from the combos for the same reason as in Edit: they were not stored
        ' while in Browse mode.
        gvTypeId = fRetrieveId("tType", "iTypeId", cboDetails_Type.Text, "iDescription")
        gvCategoryid = fRetrieveId("tCategory", "iCategoryId", cboDetails_Category.Text, "iDescription")
        gvRateId = fRetrieveId("tRate", "iRateId", cboDetails_Rate.Text, "iDescription")
        ShowWaitCursor(False)
        gvInputMode = "Insert"
        tclDetails.SelectedIndex = 0
        txtDetails_Title.Focus()
    End Sub

    'Update record
    Private Sub btnInput_Update_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInput_Update.Click
        ' Validation runs in the order title, type, category, rating. The first failure focuses
        ' the offending control and aborts the save.
        Dim lvCostValue As Double
        Dim lvValueValue As Double
        Dim lvPublishedValue As Integer
        Dim lvPagesValue As Integer

        'Title has to be entered
        If txtDetails_Title.Text = "" Then
            MsgBox("Please enter title.", MsgBoxStyle.OkOnly, gvMsgHeader)
            txtDetails_Title.Focus()
            Exit Sub
        End If

        'Type is to be selected
        If cboDetails_Type.SelectedIndex = -1 Then
            MsgBox("Please select type.", MsgBoxStyle.OkOnly, gvMsgHeader)
            cboDetails_Type.Focus()
            Exit Sub
        End If

        'Category is to be selected
        If cboDetails_Category.SelectedIndex = -1 Then
            MsgBox("Please select category.", MsgBoxStyle.OkOnly, gvMsgHeader)
            cboDetails_Category.Focus()
            Exit Sub
        End If

        'Rating is to be selected
        If cboDetails_Rate.SelectedIndex = -1 Then
            MsgBox("Please select rating.", MsgBoxStyle.OkOnly, gvMsgHeader)
            cboDetails_Rate.Focus()
            Exit Sub
        End If

        'Format cost
        If IsNumeric(txtDetails_Cost.Text) Then
            lvCostValue = CDbl(txtDetails_Cost.Text)
        Else
            lvCostValue = 0.0
        End If

        'Format value
        If IsNumeric(txtDetails_Value.Text) Then
            lvValueValue = CDbl(txtDetails_Value.Text)
        Else
            lvValueValue = 0.0
        End If

        'Format publiched
        If IsNumeric(txtDetails_Published.Text) Then
            ' The Double is implicitly narrowed to Integer using banker's rounding, so "300.5"
            ' becomes 300 and "301.5" becomes 302. A value outside the Integer range raises
            ' OverflowException.
            lvPublishedValue = CDbl(txtDetails_Published.Text)
        Else
            lvPublishedValue = 0
        End If

        'Format pages
        If IsNumeric(txtDetails_Pages.Text) Then
            lvPagesValue = CDbl(txtDetails_Pages.Text)
        Else
            lvPagesValue = 0
        End If

        'Update records
        pUpdateDbDetails(gvInputMode, txtDetails_Title.Text, txtDetails_Author.Text, txtDetails_Publisher.Text, _
            gvTypeId, gvCategoryid, gvRateId, txtDetails_ISBN.Text, txtDetails_Edition.Text, _
            txtDetails_Issue.Text, txtDetails_Volume.Text, _
            lvCostValue, lvValueValue, lvPublishedValue, lvPagesValue, _
            txtDetails_Location.Text, txtDetails_Remarks.Text, txtDetails_Search.Text, _
            txtDetails_Path.Text, gvRecordId)
        ' SetBrowse runs whatever pUpdateDbDetails did, returning the screen to browse mode and
        ' reloading the current grid row.
        SetBrowse()
    End Sub

    'Store type id
    Private Sub cboDetails_Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDetails_Type.SelectedIndexChanged
        ' Selections made while in Browse mode, such as combos filled while populating a view, are
        ' ignored, so the ids track only the user's choices during Insert or Edit.
        If cboDetails_Type.SelectedIndex > -1 And (gvInputMode = "Insert" Or gvInputMode = "Edit") Then
            gvTypeId = fRetrieveId("tType", "iTypeId", cboDetails_Type.Text, "iDescription")
        End If
    End Sub

    'Store category id
    Private Sub cboDetails_Category_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDetails_Category.SelectedIndexChanged
        If cboDetails_Category.SelectedIndex > -1 And (gvInputMode = "Insert" Or gvInputMode = "Edit") Then
            gvCategoryid = fRetrieveId("tCategory", "iCategoryId", cboDetails_Category.Text, "iDescription")
        End If
    End Sub

    'Store rate id
    Private Sub cboDetails_Rate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDetails_Rate.SelectedIndexChanged
        If cboDetails_Rate.SelectedIndex > -1 And (gvInputMode = "Insert" Or gvInputMode = "Edit") Then
            gvRateId = fRetrieveId("tRate", "iRateId", cboDetails_Rate.Text, "iDescription")
        End If
    End Sub

#End Region

#Region "Enquire"

    'Select enquiry
    Private Sub btnEnquire_Type_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnquire_Type.Click
        Dim lvStatValue As String
        Dim lvWhere As String
        Dim lvSQL As String

        ' Index 0 of the enquiry list runs no query.
        If cboEnquire_Type.SelectedIndex > 0 Then

            'Clear data set
            dsBook.Clear()

            ' The dataset and search display are reset before any new query, so a failed search
            ' leaves an empty grid.
            ClearSearch()

            'Load Statistics List Arguments
            If cboEnquire_Type.SelectedIndex < 6 Then
                ' Choices 1 to 5 ask pLoadRdStats for a value. Higher choices get a single space,
                ' which passes the emptiness check below without adding any filter.
                lvStatValue = pLoadRdStats(cboEnquire_Type.SelectedIndex)
            Else
                lvStatValue = " "
            End If

            ' An empty string from pLoadRdStats means there is no value to filter on, and it is
            ' reported as no records.
            If Not lvStatValue = "" Then
                ' lvStatValue is added straight into the SQL text. For example, choice 1 with a
                ' value of 12.5 adds " and R.iCost=12.5" before "order by iTitle". Choice 5 returns
                ' rows with a record id greater than the value.
                Select Case cboEnquire_Type.SelectedIndex
                    Case 1
                        lvWhere = " and R.iCost=" & lvStatValue
                    Case 2
                        lvWhere = " and R.iValue=" & lvStatValue
                    Case 3
                        lvWhere = " and R.iPublished=" & lvStatValue
                    Case 4
                        lvWhere = " and R.iPages=" & lvStatValue
                    Case 5
                        lvWhere = " and R.iRecordId>" & lvStatValue
                    Case 6
                        lvWhere = ""
                End Select

                ' tRecords is joined to the type, category and rate tables by id, and each
                ' description is aliased so the grid can show it. For choices above 6, lvWhere is
                ' Nothing, which concatenates as an empty string.
                lvSQL = "Select R.*,T.iDescription iTypeDescription,C.iDescription iCategoryDescription," _
                    & "X.iDescription iRateDescription From tRecords R,tType T,tCategory C,tRate X Where T.iTypeId=R.iTypeid and C.iCategoryId=R.iCategoryid and " _
                    & " X.iRateId=R.iRateid" & lvWhere & " order by iTitle"

                ShowWaitCursor(True)

                ' On success the found count comes from the records table's default view, which
                ' the navigation buttons then use as their bound.
                If fSearchDB(lvSQL) = False Then
                    MsgBox("No records found.", MsgBoxStyle.OkOnly, gvMsgHeader)
                Else
                    'Save values and set grid
                    lblSearch_Found.Text = dtRecords.DefaultView.Count
                End If
            Else
                MsgBox("No records found.", MsgBoxStyle.OkOnly, gvMsgHeader)
            End If

            ' The wait cursor is reset on both the found and not-found paths.
            ShowWaitCursor(False)

        End If
    End Sub

    'Export search result
    Private Sub btnEnquire_Export_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnquire_Export.Click
        Try
            ' Passing 0 exports the search result, whereas the view export passes a single record
            ' id taken from column 18.
            If dgdEnquire.CurrentRowIndex > -1 And Not dgdEnquire(dgdEnquire.CurrentRowIndex, 0).ToString() = "" Then  'If there are no records or no row is selected then exit
                gpDbExport(0)
            Else
                MsgBox("No records to export.", MsgBoxStyle.OkOnly, gvMsgHeader)
            End If
        Catch exc As IndexOutOfRangeException
            ' An empty grid can throw IndexOutOfRangeException when the cell is read, and that
            ' case is reported the same way as no selection.
            MsgBox("No records to export.", MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Sub

    'View selected message
    Private Sub dgdEnquire_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgdEnquire.Click
        Try
            If dgdEnquire.CurrentRowIndex > -1 And Not dgdEnquire(dgdEnquire.CurrentRowIndex, 0).ToString() = "" Then  'If there are no records or no row is selected then exit
                ' gvRecordId is set only here, and Delete and Update rely on it.
                gvRecordId = dgdEnquire(dgdEnquire.CurrentRowIndex, 18)
                PopulateView(gvRecordId)    '<-Populate
            End If
        Catch exc As IndexOutOfRangeException
        End Try
    End Sub

    'Export the selected message 
    Private Sub ButtonView_Export_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView_Export.Click, mitPop_Export.Click
        Try
            If dgdEnquire.CurrentRowIndex > -1 And Not dgdEnquire(dgdEnquire.CurrentRowIndex, 0).ToString() = "" Then
                'Export current record
                gpDbExport(dgdEnquire(dgdEnquire.CurrentRowIndex, 18))
            Else
                MsgBox("No records to export.", MsgBoxStyle.OkOnly, gvMsgHeader)
            End If
        Catch exc As IndexOutOfRangeException
            MsgBox("No records to export.", MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Sub

    'Browse for path
    Private Sub btnDetails_Browse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetails_Browse.Click
        ' The dialog is disposed at the end whether or not a file was chosen.
        Dim ofd As New OpenFileDialog()

        'Set some properties to the OpenFileDialog. 
        ofd.Filter = "(*.gif)|*.gif|(*.jpg)|*.jpg|(*.bmp)|*.bmp|All files (*.*)|*.*"
        ofd.InitialDirectory = ""

        'Get the user’s slection as string. 
        ofd.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so both the path and the picture are left
        ' unchanged.
        If Not ofd.FileName = "" Then
            txtDetails_Path.Text = ofd.FileName
            'The FileDialog box closes automatically, once the user opens or saves the file. 
            'Draw the image on the PictureBox
            SetImage(txtDetails_Path.Text)
        End If
        ofd.Dispose()
    End Sub

    'Set image
    Private Sub SetImage(ByVal FileToDisplay As String)
        ' The old image is disposed only after the new one has loaded. If loading fails, the
        ' picture is cleared and the path blanked, so the saved path never names a file that
        ' failed to load.
        Dim bmpTemp As Bitmap
        Try
            'This loads the image into the picture box
            bmpTemp = New Bitmap(FileToDisplay)
            ' Draw the image on the picture box. 
            If Not pbxDetails_Image.Image Is Nothing Then pbxDetails_Image.Image.Dispose()
            pbxDetails_Image.Image = bmpTemp
        Catch
            'The file did not load into the PictureBox!
            If Not pbxDetails_Image.Image Is Nothing Then
                pbxDetails_Image.Image.Dispose()
                pbxDetails_Image.Image = Nothing
            End If
            txtDetails_Path.Text = ""
        End Try
    End Sub

    'Register trial version
    Private Sub btn_Registration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Registration.Click
        ' On success the demo flag is cleared and the registration button is hidden for the rest
        ' of the session.
        If fDbRegister() = True Then
            MsgBox("Thank you for registering this product. Full version activated.", 0, gvMsgHeader)
            gvDemoVersion = False
            btn_Registration.Visible = False
            lblAbout.Text = "Version (" & gvVersionNo & ")"
        Else
            MsgBox("Incorrect registration code", 0, gvMsgHeader)
        End If
    End Sub

    'Clear image
    Private Sub btnDetails_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetails_Clear.Click
        ' Clearing the path means the next Update saves the record with no image path.
        txtDetails_Path.Text = ""
        If Not pbxDetails_Image.Image Is Nothing Then
            'Call dispose method
            pbxDetails_Image.Image.Dispose()
            'Set viewable image to nothing
            pbxDetails_Image.Image = Nothing
        End If
    End Sub

    'Load LookUp Combo Boxes
    Public Sub LoadDb()
        ' These combos must be filled before editing, because Update requires a selected item in
        ' each and fRetrieveId looks the ids up by their text.
        pLoadDBMaintenance("tCategory", cboDetails_Category)
        pLoadDBMaintenance("tRate", cboDetails_Rate)
        pLoadDBMaintenance("tType", cboDetails_Type)
    End Sub

#End Region

#Region "Other"

    'Quit
    Private Sub mitExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mitExit.Click
        Me.Close()
    End Sub

#End Region

#Region "Loan"

    ' Enable input panel
    Private Sub txtLoan_ToWhom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoan_ToWhom.GotFocus
        ' impMenu is enabled only while the borrower field has focus.
        impMenu.Enabled = True
    End Sub

    'Disable input panel
    Private Sub txtLoan_ToWhom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoan_ToWhom.LostFocus
        impMenu.Enabled = False
    End Sub

    'Loan Out
    Private Sub bntLoan_Out_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bntLoan_Out.Click
        ' A status of "Loaned Out" means a loan already exists, so it is updated; any other status
        ' creates a new loan.
        Dim lvUpdateAction As String

        'Check there is a record to update
        If txtLoan_Title.Text = "" Then
            MsgBox("No details to update.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Exit Sub
        End If

        'Check dates
        If dtpDateIn.Value < dtpDateOut.Value Then
            MsgBox("Due date cannot be smaller than out date.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Exit Sub
        End If

        If txtLoan_ToWhom.Text = "" Then
            MsgBox("Please enter To Whom details.", MsgBoxStyle.OkOnly, gvMsgHeader)
            txtLoan_ToWhom.Focus()
            Exit Sub
        End If

        If txtLoan_Status.Text = "Loaned Out" Then
            lvUpdateAction = "Update"
        Else
            lvUpdateAction = "Insert"
        End If

        If fLoanUpdate(lvUpdateAction, txtLoan_RecordId.Text, txtLoan_Title.Text, txtLoan_Owner.Text, dtpDateOut.Value, dtpDateIn.Value, txtLoan_ToWhom.Text) = True Then
            txtLoan_Status.Text = "Loaned Out"

            'Check if overdue and show the overdue label accordingly
            If DateDiff(DateInterval.Day, dtpDateIn.Value, Today) > 0 Then
                lblLoan_Overdue.Visible = True
            Else
                lblLoan_Overdue.Visible = False
            End If

        End If

    End Sub

    'Cancel loan
    Private Sub btnLoan_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoan_Cancel.Click
        ' After a successful delete, the loan's grid row is removed and the found count is
        ' lowered.
        Dim lvCount As Integer

        'Check there is a record to update
        If txtLoan_Title.Text = "" Then
            MsgBox("No details to cancel.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Exit Sub
        End If

        'Check loan status
        If txtLoan_Status.Text = "Available" Then
            MsgBox("This record is not loaned out.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Exit Sub
        End If

        If fLoanDelete(txtLoan_RecordId.Text) = True Then
            txtLoan_Status.Text = "Available"
            lblLoan_Overdue.Visible = False

            'Remove row no longer needed for grid 
            gpRemoveRow(txtLoan_RecordId.Text)
            ' Label text is converted to Integer implicitly. The count is clamped at 0, so a count
            ' of 0 stays 0 rather than becoming -1.
            lvCount = lblLoan_Found.Text
            lvCount -= 1
            If lvCount < 0 Then
                lvCount = 0
            End If
            lblLoan_Found.Text = lvCount

            ' The inputs are reset so the next loan starts from today's dates and an empty
            ' borrower.
            txtLoan_ToWhom.Text = ""
            dtpDateIn.Value = Today
            dtpDateOut.Value = Today
            lblLoan_Overdue.Visible = False
        End If
    End Sub

    'Returned Loan 
    Private Sub btnLoan_Returned_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoan_Returned.Click
        Dim lvCount As Integer


        If txtLoan_Title.Text = "" Then
            MsgBox("No details to update.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Exit Sub
        End If

        If txtLoan_Status.Text = "Available" Then
            MsgBox("This record is not loaned out.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Exit Sub
        End If

        If dtpDateIn.Value < dtpDateOut.Value Then
            MsgBox("Due date cannot be smaller than out date.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Exit Sub
        End If

        If txtLoan_ToWhom.Text = "" Then
            MsgBox("Please enter To Whom details.", MsgBoxStyle.OkOnly, gvMsgHeader)
            txtLoan_ToWhom.Focus()
            Exit Sub
        End If

        ' A return applies the same checks as Loan Out, plus a check that the item is actually on
        ' loan. Success then resets the screen the same way a cancellation does.
        If fLoanReturn(txtLoan_RecordId.Text, txtLoan_Title.Text, txtLoan_Owner.Text, dtpDateOut.Value, dtpDateIn.Value, txtLoan_ToWhom.Text) = True Then

            txtLoan_Status.Text = "Available"
            lblLoan_Overdue.Visible = False

            'Remove row no longer needed for grid 
            gpRemoveRow(txtLoan_RecordId.Text)
            lvCount = lblLoan_Found.Text
            lvCount -= 1
            If lvCount < 0 Then
                lvCount = 0
            End If
            lblLoan_Found.Text = lvCount

            txtLoan_ToWhom.Text = ""
            dtpDateIn.Value = Today
            dtpDateOut.Value = Today
            lblLoan_Overdue.Visible = False

        End If
    End Sub

    'Loan_Start 
    Private Sub btnLoan_Start_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoan_Start.Click
        ' lPopulateFields fills the loan fields from whichever grid row is current, so the row
        ' index must be set before the call.
        If CInt(lblLoan_Found.Text) > 0 Then
            dgdLoan.CurrentRowIndex = 0
            lPopulateFields()
        End If
    End Sub

    'Load_prior
    Private Sub btnLoan_prior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoan_prior.Click
        ' Row 0 is the first loan, so Prior stops there and does not wrap.
        If dgdLoan.CurrentRowIndex > 0 Then
            dgdLoan.CurrentRowIndex -= 1
            lPopulateFields()
        End If
    End Sub

#End Region

End Class
