' Starts the main form and moves the user between its panels and two toolbar sets. On load it
' shows a status message, prepares the database and version state, binds the records and loans
' grids with fixed column styles, loads data, then runs the trial-period check, which may close
' the form. Toolbar buttons and menu items then raise panels through ShowPanel and swap button
' sets through ShowToolBar. Several handlers also reset the shared gvInputMode to "Browse" and set
' the enquiry or maintenance buttons to match.
Imports System.Data.SqlServerCe


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ClearVisuals()

        ' The status text and About panel are shown first, and Me.Update forces a repaint so the
        ' message is visible while the database steps below run.
        lblAbout.Text = "initialising database connection..."
        ShowPanel(pnlAbout)
        ShowToolBar("Main")
        cboLoan_Sort.SelectedIndex = 0
        Me.Update()

        ' ShowPanel decides its colouring by comparing a panel's Text with "View" or "Post", so
        ' these two Text values must be set before either panel is shown.
        pnlView.Text = "View"
        pnlPost.Text = "Post"
        pGetCurrentFolder()
        pCheckForDB()
        pdbVersion()


        If gvDemoVersion Then
            ' The trial clock counts whole days since the creation time of the file GetFileName
            ' returns. A file created 10 days ago gives gvDemoTimeLeft = 10, despite the name
            ' holding days elapsed rather than days left.
            Dim vCreationTime As DateTime = System.IO.File.GetCreationTime(GetFileName)
            gvDemoTimeLeft = CInt(DateDiff(DateInterval.Day, vCreationTime, Now))
        End If

        lblAbout.Text = ""

        pDeclareColumns()

        '###############################
        '#Maintain Grid Style
        '###############################
        Dim cmTRecords As New DataGridTableStyle
        ' A DataGrid applies a table style only when its MappingName matches the bound table's
        ' TableName, so "tRecords" must match dtRecords.
        cmTRecords.MappingName = "tRecords"

        ' Column order matters here. The loan handlers read cells 0, 1 and 18 of the current row
        ' as title, author and record id, and in this style those positions hold iTitle, iAuthor
        ' and iRecordId.
        Dim clTitle As New DataGridTextBoxColumn
        clTitle.MappingName = "iTitle"
        clTitle.HeaderText = "Title"
        clTitle.Width = 200
        cmTRecords.GridColumnStyles.Add(clTitle)

        Dim clAuthor As New DataGridTextBoxColumn
        clAuthor.MappingName = "iAuthor"
        clAuthor.HeaderText = "Author"
        clAuthor.Width = 100
        cmTRecords.GridColumnStyles.Add(clAuthor)

        Dim clPublisher As New DataGridTextBoxColumn
        clPublisher.MappingName = "iPublisher"
        clPublisher.HeaderText = "Publisher"
        clPublisher.Width = 100
        cmTRecords.GridColumnStyles.Add(clPublisher)

        Dim clType As New DataGridTextBoxColumn
        clType.MappingName = "iTypeDescription"
        clType.HeaderText = "Type"
        clType.Width = 100
        cmTRecords.GridColumnStyles.Add(clType)

        Dim clCategory As New DataGridTextBoxColumn
        clCategory.MappingName = "iCategoryDescription"
        clCategory.HeaderText = "Category"
        clCategory.Width = 100
        cmTRecords.GridColumnStyles.Add(clCategory)

        Dim clRate As New DataGridTextBoxColumn
        clRate.MappingName = "iRateDescription"
        clRate.HeaderText = "Rate"
        clRate.Width = 100
        cmTRecords.GridColumnStyles.Add(clRate)

        Dim clIsbn As New DataGridTextBoxColumn
        clIsbn.MappingName = "iISBN"
        clIsbn.HeaderText = "ISBN"
        clIsbn.Width = 100
        cmTRecords.GridColumnStyles.Add(clIsbn)

        Dim clEdition As New DataGridTextBoxColumn
        clEdition.MappingName = "iEdition"
        clEdition.HeaderText = "Edition"
        clEdition.Width = 100
        cmTRecords.GridColumnStyles.Add(clEdition)

        Dim clIssue As New DataGridTextBoxColumn
        clIssue.MappingName = "iIssue"
        clIssue.HeaderText = "Issue"
        clIssue.Width = 100
        cmTRecords.GridColumnStyles.Add(clIssue)

        Dim clVolume As New DataGridTextBoxColumn
        clVolume.MappingName = "iVolume"
        clVolume.HeaderText = "Volume"
        clVolume.Width = 100
        cmTRecords.GridColumnStyles.Add(clVolume)

        Dim clPublished As New DataGridTextBoxColumn
        clPublished.MappingName = "iPublished"
        clPublished.HeaderText = "Published"
        clPublished.Width = 100
        cmTRecords.GridColumnStyles.Add(clPublished)

        Dim clPages As New DataGridTextBoxColumn
        clPages.MappingName = "iPages"
        clPages.HeaderText = "Pages"
        clPages.Width = 100
        cmTRecords.GridColumnStyles.Add(clPages)

        Dim clCost As New DataGridTextBoxColumn
        clCost.MappingName = "iCost"
        clCost.HeaderText = "Cost"
        clCost.Width = 100
        cmTRecords.GridColumnStyles.Add(clCost)

        Dim clValue As New DataGridTextBoxColumn
        clValue.MappingName = "iValue"
        clValue.HeaderText = "Value"
        clValue.Width = 100
        cmTRecords.GridColumnStyles.Add(clValue)

        Dim clLocation As New DataGridTextBoxColumn
        clLocation.MappingName = "iLocation"
        clLocation.HeaderText = "Location"
        clLocation.Width = 100
        cmTRecords.GridColumnStyles.Add(clLocation)

        Dim clSearch As New DataGridTextBoxColumn
        clSearch.MappingName = "iSearch"
        clSearch.HeaderText = "Search"
        clSearch.Width = 100
        cmTRecords.GridColumnStyles.Add(clSearch)

        Dim clRemarks As New DataGridTextBoxColumn
        clRemarks.MappingName = "iRemarks"
        clRemarks.HeaderText = "Remarks"
        clRemarks.Width = 200
        cmTRecords.GridColumnStyles.Add(clRemarks)

        Dim cliImage As New DataGridTextBoxColumn
        cliImage.MappingName = "iImage"
        cliImage.HeaderText = "Image"
        cliImage.Width = 200
        cmTRecords.GridColumnStyles.Add(cliImage)

        Dim clRecVal As New DataGridTextBoxColumn
        clRecVal.MappingName = "iRecordId"
        clRecVal.HeaderText = "Record"
        clRecVal.Width = 50
        cmTRecords.GridColumnStyles.Add(clRecVal)

        dgdEnquire.TableStyles.Add(cmTRecords)
        ' The currency manager comes from the form's BindingContext for dtRecords, the same data
        ' source the grid is given next, so both track one current position.
        myCurrencyManager = Me.BindingContext(dtRecords)

        dgdEnquire.DataSource = dtRecords
        '###############################
        '#Maintain Grid Style
        '###############################
        '###############################
        '#Loan Grid Style
        '###############################
        Dim cmLoan As New DataGridTableStyle
        ' Must match dtLoan's TableName for these columns to apply. The style shows iOwner under
        ' the heading "Author" and iDateIn under "Date Due".
        cmLoan.MappingName = "tLoan"

        Dim clLTitle As New DataGridTextBoxColumn
        clLTitle.MappingName = "iTitle"
        clLTitle.HeaderText = "Title"
        clLTitle.Width = 200
        cmLoan.GridColumnStyles.Add(clLTitle)

        Dim clLAuthor As New DataGridTextBoxColumn
        clLAuthor.MappingName = "iOwner"
        clLAuthor.HeaderText = "Author"
        clLAuthor.Width = 200
        cmLoan.GridColumnStyles.Add(clLAuthor)

        Dim clLToWhom As New DataGridTextBoxColumn
        clLToWhom.MappingName = "iToWhom"
        clLToWhom.HeaderText = "To Whom"
        clLToWhom.Width = 200
        cmLoan.GridColumnStyles.Add(clLToWhom)

        Dim clLDateOut As New DataGridTextBoxColumn
        clLDateOut.MappingName = "iDateOut"
        clLDateOut.HeaderText = "Date Out"
        clLDateOut.Width = 100
        cmLoan.GridColumnStyles.Add(clLDateOut)

        Dim clLDateIn As New DataGridTextBoxColumn
        clLDateIn.MappingName = "iDateIn"
        clLDateIn.HeaderText = "Date Due"
        clLDateIn.Width = 100
        cmLoan.GridColumnStyles.Add(clLDateIn)

        Dim clLRecVal As New DataGridTextBoxColumn
        clLRecVal.MappingName = "iRecordId"
        clLRecVal.HeaderText = "Record Id"
        clLRecVal.Width = 50
        cmLoan.GridColumnStyles.Add(clLRecVal)

        dgdLoan.TableStyles.Add(cmLoan)
        ' As with the records grid, this keeps the loans grid and myLoanCurrency on the same
        ' position within dtLoan.
        myLoanCurrency = Me.BindingContext(dtLoan)
        dgdLoan.DataSource = dtLoan
        '###############################
        '#Loan Grid Style
        '###############################
        LoadDb()

        If gvDemoVersion Then
            lblAbout.Text = "Trial Version (" & gvVersionNo & ")"
            btn_Registration.Visible = True
        Else
            lblAbout.Text = "Version (" & gvVersionNo & ")"
        End If

        ' Elapsed days at or past the limit count as expired. With a limit of 30, day 30 expires,
        ' while day 29 falls to the branch below and reports 1 day left.
        If gvDemoTimeLeft >= gvDemoTimeLimit And gvDemoVersion = True Then
            Dim vReply As Short = MsgBox("Trial period has expired." & Chr(13) & "For information to activate this software visit www.vendor.example or" & Chr(13) & "Click YES to enter registration number.", MsgBoxStyle.YesNo, gvMsgHeader)
            If vReply = MsgBoxResult.Yes Then
                ' A successful registration clears gvDemoVersion for this session and restores the
                ' full-version label, so loading continues normally.
                If fDbRegister() Then
                    MsgBox("Thank you for registering this product. Full version activated.", MsgBoxStyle.OkOnly, gvMsgHeader)
                    gvDemoVersion = False
                    btn_Registration.Visible = False
                    lblAbout.Text = "Version (" & gvVersionNo & ")"
                Else
                    MsgBox("Incorrect registration code", MsgBoxStyle.OkOnly, gvMsgHeader)
                    ' A wrong code closes the main form, as does declining to register. The close is
                    ' posted, to run once the form has finished loading.
                    Me.BeginInvoke(New MethodInvoker(AddressOf Close))
                End If
            Else
                Me.BeginInvoke(New MethodInvoker(AddressOf Close))
            End If
        ElseIf gvDemoTimeLeft < gvDemoTimeLimit And gvDemoVersion = True Then
            ' The remaining days are the limit minus the elapsed days, always at least 1 here
            ' because the branch needs elapsed < limit. The singular "day" is used only when
            ' exactly one remains.
            Dim vDays As Short = gvDemoTimeLimit - gvDemoTimeLeft
            Dim vDay As String
            If vDays = 1 Then
                vDay = CStr(vDays) & " day "
            Else
                vDay = CStr(vDays) & " days "
            End If
            MsgBox("You have " & vDay & "remaining to try this software.", MsgBoxStyle.OkOnly, gvMsgHeader)
        End If

    End Sub

    Public Sub tbrMain_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbrMain.ButtonClick

        ' The case number is the button's position in the whole Buttons collection, hidden buttons
        ' included. The main and second button sets share one toolbar and ShowToolBar only toggles
        ' visibility, so these indices are fixed by the collection order, not by what is on
        ' screen.
        Select Case tbrMain.Buttons.IndexOf(e.Button)

            Case 0
                ShowPanel(pnlSearch)
            Case 1
                ShowPanel(pnlEnquire)
            Case 2
                ShowPanel(pnlView)
            Case 3
                ' If an edit or insert is in progress, SetBrowse leaves it. Otherwise the enquiry
                ' buttons are only reset to browse state before the Post panel is raised.
                If gvInputMode <> "Browse" Then
                    SetBrowse()
                Else
                    EnqButtonBrowse()
                    gvInputMode = "Browse"
                End If
                ShowPanel(pnlPost)
            Case 4
                ShowToolBar("Second")

            Case 5
                ' Leaving a non-browse mode clears the view details and resets the enquiry buttons
                ' before maintenance takes over gvInputMode.
                If gvInputMode <> "Browse" Then
                    ClearViewDetails()
                    EnqButtonBrowse()
                End If
                ' Index 0 of cboMaint is the entry that btnMaint_Insert_Click refuses as "no
                ' maintenance type chosen", so maintenance always opens with no type picked.
                cboMaint.SelectedIndex = 0
                gvInputMode = "Browse"
                MaintButtonBrowse()
                ShowPanel(pnlMaintenance)
                ShowToolBar("Second")

            Case 6
                Dim vloancurrent As Integer
                lblLoan_Overdue.Visible = False
                ' A row is used only when the search count in lblSearch_Found is at least 1 and
                ' the grid's current row falls within it. A count of 0 gives -1 and takes the else
                ' branch. The label text must parse as an integer or CInt throws.
                If dgdEnquire.CurrentRowIndex <= CInt(lblSearch_Found.Text) - 1 And CInt(lblSearch_Found.Text) - 1 >= 0 Then
                    txtLoan_Title.Text = CType(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 0), String)
                    txtLoan_Owner.Text = CType(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 1), String)
                    txtLoan_RecordId.Text = CType(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 18), String)
                    vloancurrent = CInt(txtLoan_RecordId.Text)
                    ' pLoadLoanDetails receives the record id and the date pickers, borrower box
                    ' and status box, and fills these controls for that record.
                    pLoadLoanDetails(vloancurrent, dtpDateOut, dtpDateIn, txtLoan_ToWhom, txtLoan_Status)
                    If txtLoan_Status.Text = "Loaned Out" Then
                        ' The DateDiff is positive only once today is past the due date. Due
                        ' yesterday gives 1 and shows the overdue label, while due today gives 0
                        ' and does not.
                        If DateDiff(DateInterval.Day, dtpDateIn.Value, Today) > 0 Then
                            lblLoan_Overdue.Visible = True
                        Else
                            lblLoan_Overdue.Visible = False
                        End If
                    End If
                Else
                    txtLoan_Title.Text = ""
                    txtLoan_Owner.Text = ""
                    txtLoan_ToWhom.Text = ""
                    dtpDateIn.Value = Today
                    dtpDateOut.Value = Today
                End If

                ShowToolBar("Second")
                ShowPanel(pnlLoan)

            Case 7
                ShowPanel(pnlGrid)

            Case 8
                ' A new frmGen is opened without a dialog on each click, so repeated clicks open
                ' several copies.
                Dim vform As New frmGen
                vform.Show()

            Case 9
                ' Any value other than "Second" brings back the main button set.
                ShowToolBar("Main")

        End Select

    End Sub

    Private Sub ShowPanel(ByRef PanelName As Panel)

        ' The chosen panel is raised first. For View and Post, the detail tab control is then
        ' raised over it, so those two panels share the same detail controls.
        PanelName.BringToFront()

        ' The View and Post modes differ only in colour, green for View and blue for Post. Both
        ' disable the three detail panels, so the fields are read-only on both. Other panels leave
        ' the detail panels as they were.
        If PanelName.Text = "View" Then
            pnlDetails_Main.BackColor = Color.FromArgb(140, 255, 140)
            pnlDetails_Other.BackColor = Color.FromArgb(140, 255, 140)
            pnlDetails_image.BackColor = Color.FromArgb(140, 255, 140)
            pnlDetails_Main.Enabled = False
            pnlDetails_Other.Enabled = False
            pnlDetails_image.Enabled = False
            tclDetails.BringToFront()
        ElseIf PanelName.Text = "Post" Then
            pnlDetails_Main.BackColor = Color.FromArgb(148, 214, 255)
            pnlDetails_Other.BackColor = Color.FromArgb(148, 214, 255)
            pnlDetails_image.BackColor = Color.FromArgb(148, 214, 255)
            pnlDetails_Main.Enabled = False
            pnlDetails_Other.Enabled = False
            pnlDetails_image.Enabled = False
            tclDetails.BringToFront()
        End If


    End Sub

    Sub ShowToolBar(ByVal MyBar As String)

        ' Exactly one of the two button groups is visible at a time. Each branch shows one group
        ' and hides the other, matching the indices handled in tbrMain_ButtonClick.
        If MyBar = "Second" Then
            tbbNext.Visible = False
            tbbPost.Visible = False
            tbbEnquire.Visible = False
            tbbView.Visible = False
            tbbSearch.Visible = False

            tbbLoanPost.Visible = True
            tbbNext2.Visible = True
            tbbLoanGrid.Visible = True
            tbbMaint.Visible = True
            tbbreport.Visible = True

        Else
            tbbNext.Visible = True
            tbbPost.Visible = True
            tbbEnquire.Visible = True
            tbbView.Visible = True
            tbbSearch.Visible = True

            tbbLoanPost.Visible = False
            tbbNext2.Visible = False
            tbbLoanGrid.Visible = False
            tbbMaint.Visible = False
            tbbreport.Visible = False

        End If

    End Sub

    Private Sub mitSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitSearch.Click
        ShowPanel(pnlSearch)
        ShowToolBar("Main")
    End Sub

    Private Sub mitView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitView.Click
        ShowPanel(pnlView)
        ShowToolBar("Main")
    End Sub

    Private Sub mitEnquire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitEnquire.Click
        ShowPanel(pnlEnquire)
        ShowToolBar("Main")
    End Sub

    Private Sub mitPost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitPost.Click
        ' Unlike toolbar button 3, this always resets to browse without calling SetBrowse, even
        ' when an edit is in progress.
        EnqButtonBrowse()
        gvInputMode = "Browse"
        ShowPanel(pnlPost)
        ShowToolBar("Main")
    End Sub

    Private Sub mitAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitAbout.Click
        ShowPanel(pnlAbout)
        ShowToolBar("Main")
    End Sub

    Private Sub mitDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitDB.Click

        ' The search is cleared before the database form opens, and again before the import form
        ' opens below. Both forms open modeless, so this form stays usable while they are open.
        ClearSearch()

        Dim wMaintenence As New frmDB
        wMaintenence.Show()

    End Sub

    Private Sub mitMaint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitMaint.Click

        ' Same steps as toolbar button 5, except that the view details are not cleared when
        ' leaving a non-browse mode.
        cboMaint.SelectedIndex = 0
        gvInputMode = "Browse"
        MaintButtonBrowse()
        ShowPanel(pnlMaintenance)
        ShowToolBar("Second")
    End Sub

    Private Sub mitImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitImport.Click

        ClearSearch()

        Dim wImport As New frmImport
        wImport.Show()

    End Sub

    ''' <summary>
    ''' Handles two menu items and repeats the steps of toolbar button 6, so a change to one should
    ''' be made to the other as well.
    ''' </summary>
    Private Sub mitLoan_Postings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitPop_Loan.Click, mitLoan_Postings.Click

        lblLoan_Overdue.Visible = False
        Dim vloancurrent As Integer
        If dgdEnquire.CurrentRowIndex <= CInt(lblSearch_Found.Text) - 1 And CInt(lblSearch_Found.Text) - 1 >= 0 Then
            txtLoan_Title.Text = CType(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 0), String)
            txtLoan_Owner.Text = CType(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 1), String)
            txtLoan_RecordId.Text = CType(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 18), String)
            vloancurrent = CInt(txtLoan_RecordId.Text)
            pLoadLoanDetails(vloancurrent, dtpDateOut, dtpDateIn, txtLoan_ToWhom, txtLoan_Status)
            If txtLoan_Status.Text = "Loaned Out" Then
                If DateDiff(DateInterval.Day, dtpDateIn.Value, Today) > 0 Then
                    lblLoan_Overdue.Visible = True
                Else
                    lblLoan_Overdue.Visible = False
                End If
            End If
        Else
            txtLoan_Title.Text = ""
            txtLoan_Owner.Text = ""
            txtLoan_ToWhom.Text = ""
            dtpDateIn.Value = Today
            dtpDateOut.Value = Today
        End If

        ShowToolBar("Second")
        ShowPanel(pnlLoan)
    End Sub

    Private Sub mitLoan_Enquire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitLoan_Enquire.Click
        ShowToolBar("Second")
        ShowPanel(pnlGrid)
    End Sub

    Sub MaintButtonBrowse()
        ' In browse state the list, the type picker and Insert, Edit and Delete are live, while
        ' the text box is read-only and Update, Cancel and impMenu are off. MaintButtonUpdate sets
        ' the exact opposite.
        btnMaint_Insert.Enabled = True
        btnMaint_Edit.Enabled = True
        btnMaint_Delete.Enabled = True
        btnMaint_Update.Enabled = False
        btnMaint_Cancel.Enabled = False
        txtMaint.Text = ""
        txtMaint.ReadOnly = True
        cboMaint.Enabled = True
        lbxMaint.Enabled = True
        impMenu.Enabled = False
    End Sub

    Sub MaintButtonUpdate()
        btnMaint_Insert.Enabled = False
        btnMaint_Edit.Enabled = False
        btnMaint_Delete.Enabled = False
        btnMaint_Update.Enabled = True
        btnMaint_Cancel.Enabled = True
        ' The text box is left as it is, so Edit can present the existing value while Insert
        ' clears it separately.
        txtMaint.ReadOnly = False
        cboMaint.Enabled = False
        lbxMaint.Enabled = False
        impMenu.Enabled = True
    End Sub

    Private Sub btnMaint_Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaint_Insert.Click

        ' Index 0 is treated as no type chosen, so an insert is refused until a real maintenance
        ' type is selected.
        If cboMaint.SelectedIndex = 0 Then
            MsgBox("Please select maintenance type.", MsgBoxStyle.OkOnly, gvMsgHeader)
            cboMaint.Focus()
            Exit Sub
        End If

        ' gvInputMode is set to "Insert" before the editing buttons are enabled, presumably for
        ' the update handler to read, though that handler is not shown in this code.
        gvInputMode = "Insert"
        MaintButtonUpdate()
        txtMaint.Text = ""
        txtMaint.Focus()

    End Sub

    Private Sub btnMaint_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaint_Cancel.Click

        ' Cancelling needs no data rollback here, because returning to browse state clears and
        ' locks txtMaint through MaintButtonBrowse.
        gvInputMode = "Browse"
        MaintButtonBrowse()

    End Sub


End Class
