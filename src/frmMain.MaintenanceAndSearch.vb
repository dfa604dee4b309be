' Handles upkeep of the category, type and rate lookup tables and the search over book records.
' Picking a table in cboMaint stores its table, id field and text field in shared gv variables.
' The list, edit, update, delete and duplicate-check handlers then read those variables, and
' gvInputMode switches between Browse and Edit to steer them. The search handler checks up to
' three field, operator and text rows and builds one SQL select that joins tRecords with its type,
' category and rating tables. That select goes to fSearchDB, which fills dtRecords. PopulateView
' copies one loaded row into the details controls, and the Clear routines reset those views.
Imports renrevik.Declarations
Imports System.Data
Imports System.Data.SqlServerCe
Imports System.Data.Common

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

#Region " Search Enquiry                                                               Search Enquiry"

    'Database table maintenance functions

    Private Sub btnMaint_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaint_Edit.Click

        Dim sMessage As String

        'Check if <NA> is currently selected - cannot edit
        If txtMaint.Text = "<NA>" Then
            ' <NA> is treated as the default row that must stay, so the edit is refused before the
            ' mode changes.
            sMessage = "Cannot edit default record."
            MsgBox(sMessage, MsgBoxStyle.OKOnly, gvMsgHeader)
            Exit Sub
        End If

        'Attempt to edit blank item
        If txtMaint.Text = "" Then
            ' An empty text box means no description has been picked from lbxMaint, so there is
            ' nothing to edit.
            sMessage = "Please select a description to edit."
            MsgBox(sMessage, MsgBoxStyle.OKOnly, gvMsgHeader)
            Exit Sub
        End If

        'set modus and update buttons

        gvInputMode = "Edit"
        ' gvInputMode is set first so that the update handler and the LostFocus duplicate check
        ' see Edit. gvCurrentId still holds the id looked up when the list item was picked, and
        ' that is the row a later update targets.
        MaintButtonUpdate()

        txtMaint.Focus()

    End Sub

    ''' <summary>
    ''' The check runs only outside Browse mode and only for non-empty text. It is skipped while
    ''' focus is moving to the Cancel button, so the user can back out of a duplicate entry without
    ''' being held in the textbox.
    ''' </summary>
    Private Sub txtMaint_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaint.LostFocus

        'Check if duplicate when leaving textbox

        If gvInputMode <> "Browse" And txtMaint.Text <> "" And btnMaint_Cancel.ContainsFocus = False Then
            ' gvCurrentId is passed so the check can know which row is being edited. A False
            ' result puts focus back in the textbox, and the user cannot leave until the text
            ' changes.
            If fCheckRecord(gvInputTable, gvInputIdField, txtMaint.Text, gvInputTextField, gvCurrentId) = False Then
                txtMaint.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Every other maintenance handler reads the shared table settings set here, so this must run
    ''' before any list, edit or update work. Each choice also resets gvCurrentId to 0 and the mode
    ''' to Browse.
    ''' </summary>
    Private Sub cboMaint_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMaint.SelectedIndexChanged
        'Set variables for subsequent procedure
        'Execute subsequent procedure

        lbxMaint.Items.Clear()
        ' The list and text are emptied first, so nothing from the previous table stays visible
        ' while the new one loads.
        txtMaint.Text = ""

        ' Index 0 is the no-table entry: the settings are blanked and nothing is loaded, which
        ' leaves lbxMaint empty. Indexes 1 to 3 map to tCategory, tType and tRate, and all three
        ' use iDescription as the text field.
        Select Case cboMaint.SelectedIndex
            Case 0
                gvInputTable = ""
                gvInputIdField = ""
                gvInputTextField = ""
                gvCurrentId = 0
                gvInputMode = "Browse"
            Case 1
                gvInputTable = "tCategory"
                gvInputIdField = "iCategoryId"
                gvInputTextField = "iDescription"
                gvCurrentId = 0
                gvInputMode = "Browse"
                ' The two-argument load fills only the maintenance list, not the details combos.
                pLoadDBMaintenance(gvInputTable, lbxMaint)
            Case 2
                gvInputTable = "tType"
                gvInputIdField = "iTypeId"
                gvInputTextField = "iDescription"
                gvCurrentId = 0
                gvInputMode = "Browse"
                pLoadDBMaintenance(gvInputTable, lbxMaint)
            Case 3
                gvInputTable = "tRate"
                gvInputIdField = "iRateId"
                gvInputTextField = "iDescription"
                gvCurrentId = 0
                gvInputMode = "Browse"
                pLoadDBMaintenance(gvInputTable, lbxMaint)
        End Select

    End Sub

    Private Sub lbxMaint_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxMaint.SelectedIndexChanged

        ' A cleared list raises this event with index -1, so the handler stops here instead of
        ' indexing out of range.
        If lbxMaint.SelectedIndex < 0 Then Exit Sub

        txtMaint.Text = lbxMaint.Items(lbxMaint.SelectedIndex)

        ' The id comes from a lookup on the description text in the current table, not from the
        ' list position.
        gvCurrentId = fRetrieveId(gvInputTable, gvInputIdField, txtMaint.Text, gvInputTextField)

    End Sub

    Private Sub btnMaint_Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaint_Update.Click
        'edit or add record in respective table

        'Check for null

        If txtMaint.Text = "" Then
            ' An empty description is refused before any database call, and focus returns to the
            ' textbox for entry.
            MsgBox("Please enter description.", MsgBoxStyle.OKOnly, gvMsgHeader)
            txtMaint.Focus()
            Exit Sub
        End If

        ' The mode, table, field names and gvCurrentId all come from shared state set earlier by
        ' cboMaint, lbxMaint and the Edit button. This call is therefore only as correct as that
        ' earlier sequence.
        pUpdateDbMaintenance(gvInputMode, gvInputTable, gvInputTextField, txtMaint.Text, gvCurrentId, gvInputIdField)

        ' The three-argument load refreshes both the maintenance list and the matching details
        ' combo. The book details screen then offers the changed description without a separate
        ' reload.
        Select Case gvInputTable
            Case "tCategory"
                pLoadDBMaintenance("tCategory", lbxMaint, cboDetails_Category)
            Case "tRate"
                pLoadDBMaintenance("tRate", lbxMaint, cboDetails_Rate)
            Case "tType"
                pLoadDBMaintenance("tType", lbxMaint, cboDetails_Type)
        End Select

        ' Going back to Browse turns off the LostFocus duplicate check until Edit is pressed
        ' again.
        gvInputMode = "Browse"
        MaintButtonBrowse()

    End Sub

    Private Sub btnMaint_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaint_Delete.Click

        Dim sMessage As String
        Dim sTableField As String

        'Check if field can be deleted (blank/<NA>)

        'Check if <NA> is currently selected - cannot delete
        If txtMaint.Text = "<NA>" Then
            ' Deletion follows the same guards as Edit: the <NA> default row and an empty
            ' selection are refused with a message.
            sMessage = "Cannot delete default record."
            MsgBox(sMessage, MsgBoxStyle.OKOnly, gvMsgHeader)
            Exit Sub
        End If

        'Attempt to delete blank item
        If txtMaint.Text = "" Then
            sMessage = "Please select a description to delete."
            MsgBox(sMessage, MsgBoxStyle.OKOnly, gvMsgHeader)
            Exit Sub
        End If

        ' Maps the current table to its id column; the names match those set in cboMaint.
        If gvInputTable = "tCategory" Then
            sTableField = "iCategoryId"
        ElseIf gvInputTable = "tRate" Then
            sTableField = "iRateId"
        ElseIf gvInputTable = "tType" Then
            sTableField = "iTypeId"
        End If

        ' The lists are reloaded only when the delete reports success. On failure the shown lists
        ' stay unchanged, while the buttons return to browse state either way.
        If gfDBDeleteMaintRecord(gvCurrentId, gvInputTable, sTableField) = True Then

            Select Case gvInputTable
                Case "tCategory"
                    pLoadDBMaintenance("tCategory", lbxMaint, cboDetails_Category)
                Case "tRate"
                    pLoadDBMaintenance("tRate", lbxMaint, cboDetails_Rate)
                Case "tType"
                    pLoadDBMaintenance("tType", lbxMaint, cboDetails_Type)
            End Select

        End If

        MaintButtonBrowse()

    End Sub

    'Search functions

    Public Sub ClearVisuals()

        'Clear dataset
        'Clear Enquire
        'Clear Details
        'Clear Setup

        dsBook.Clear()

        ' Setting index 0 resets the enquiry type to its first entry.
        cboEnquire_Type.SelectedIndex = 0

        ' When the index actually changes, this raises the cboMaint handler, which blanks the
        ' shared table settings and the mode as well.
        cboMaint.SelectedIndex = 0
        lbxMaint.Items.Clear()

        ' The details combos are emptied here; the Update and Delete handlers above refill them
        ' through pLoadDBMaintenance.
        cboDetails_Category.Items.Clear()
        cboDetails_Rate.Items.Clear()
        cboDetails_Type.Items.Clear()

        ' ClearSearch already ends with ClearViewDetails, so the next call repeats that reset.
        ClearSearch()
        ClearViewDetails()

    End Sub

    Public Sub ClearViewDetails()
        'Empty textboxes
        'Empty comboboxes

        txtDetails_Title.Text = ""
        txtDetails_Author.Text = ""
        txtDetails_Publisher.Text = ""

        ' -1 leaves each combo with no selection but keeps its item list.
        cboDetails_Category.SelectedIndex = -1
        cboDetails_Rate.SelectedIndex = -1
        cboDetails_Type.SelectedIndex = -1

        txtDetails_ISBN.Text = ""
        txtDetails_Edition.Text = ""
        txtDetails_Issue.Text = ""
        txtDetails_Volume.Text = ""
        txtDetails_Cost.Text = ""
        txtDetails_Value.Text = ""
        txtDetails_Pages.Text = ""
        txtDetails_Published.Text = ""
        txtDetails_Location.Text = ""
        txtDetails_Search.Text = ""
        txtDetails_Remarks.Text = ""
        txtDetails_Path.Text = ""

        ' The image is disposed before it is dropped, so its resources are released at once
        ' instead of waiting for collection. The null check avoids calling Dispose on an empty
        ' box.
        If pbxDetails_Image.Image IsNot Nothing Then
            pbxDetails_Image.Image.Dispose()
            pbxDetails_Image.Image = Nothing
        End If

    End Sub

    Private Sub ClearSearch()
        'Clear search visuals
        'Go to search screen

        cboSearch_Fields1.SelectedIndex = 0
        cboSearch_Fields2.SelectedIndex = 0
        cboSearch_Fields3.SelectedIndex = 0
        cboSearch_Type1.SelectedIndex = 0
        cboSearch_Type2.SelectedIndex = 0
        cboSearch_Type3.SelectedIndex = 0
        ' The field and operator combos go back to their first entry, and index 0 of a field combo
        ' means no field chosen, which the search handler tests. The sort order defaults to entry
        ' 13.
        cboSearch_Order.SelectedIndex = 13
        txtSearch_Text1.Text = ""
        txtSearch_Text2.Text = ""
        txtSearch_Text3.Text = ""
        lblSearch_Found.Text = "0"

        ClearViewDetails()

    End Sub

    ''' <summary>
    ''' Also wired to the Refresh button, so Refresh reruns the search from whatever the search
    ''' controls hold at that moment.
    ''' </summary>
    Private Sub btnSearch_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch_Search.Click, btnEnquire_Refresh.Click

        Dim sSearch As String
        Dim sField As String
        Dim sType As String
        Dim sWhereType As String

        ' Row 1 is required. Rows 2 and 3 are optional, but each must have both a field and text,
        ' or neither.
        If cboSearch_Fields1.SelectedIndex = 0 Then
            sSearch = "Select field to search on (1)."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            cboSearch_Fields1.Focus()
            Exit Sub
        End If

        If txtSearch_Text1.Text = "" And cboSearch_Fields1.SelectedIndex > 0 Then
            sSearch = "Enter search criteria (1)."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            txtSearch_Text1.Focus()
            Exit Sub
        End If

        If cboSearch_Fields2.SelectedIndex = 0 And txtSearch_Text2.Text <> "" Then
            sSearch = "Select field to search on (2)."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            cboSearch_Fields2.Focus()
            Exit Sub
        End If

        If cboSearch_Fields2.SelectedIndex > 0 And txtSearch_Text2.Text = "" Then
            sSearch = "Enter search criteria (2)."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            txtSearch_Text2.Focus()
            Exit Sub
        End If

        If cboSearch_Fields3.SelectedIndex = 0 And txtSearch_Text3.Text <> "" Then
            sSearch = "Select field to search on (3)."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            cboSearch_Fields3.Focus()
            Exit Sub
        End If

        If cboSearch_Fields3.SelectedIndex > 0 And txtSearch_Text3.Text = "" Then
            sSearch = "Enter search criteria (3)."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            txtSearch_Text3.Focus()
            Exit Sub
        End If

        ' Field indexes 3, 8 and 16 are treated as numeric. Their text must pass IsNumeric because
        ' it is later placed into the SQL without quotes.
        If Not IsNumeric(txtSearch_Text1.Text) And (cboSearch_Fields1.SelectedIndex = 3 Or cboSearch_Fields1.SelectedIndex = 8 Or cboSearch_Fields1.SelectedIndex = 16) Then
            sSearch = "search criteria must be a numeric value (1)."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            txtSearch_Text1.Focus()
            Exit Sub
        End If

        If Not IsNumeric(txtSearch_Text2.Text) And (cboSearch_Fields2.SelectedIndex = 3 Or cboSearch_Fields2.SelectedIndex = 8 Or cboSearch_Fields2.SelectedIndex = 16) Then
            sSearch = "search criteria must be a numeric value (2)."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            txtSearch_Text2.Focus()
            Exit Sub
        End If

        If Not IsNumeric(txtSearch_Text3.Text) And (cboSearch_Fields3.SelectedIndex = 3 Or cboSearch_Fields3.SelectedIndex = 8 Or cboSearch_Fields3.SelectedIndex = 16) Then
            sSearch = "search criteria must be a numeric value (3)."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            txtSearch_Text3.Focus()
            Exit Sub
        End If

        ' Operator indexes 0, 3 and 6 (contain, like, not like) build quoted text patterns, so
        ' they are refused for the numeric fields.
        If (cboSearch_Fields1.SelectedIndex = 3 Or cboSearch_Fields1.SelectedIndex = 8 Or cboSearch_Fields1.SelectedIndex = 16) And _
            (cboSearch_Type1.SelectedIndex = 0 Or cboSearch_Type1.SelectedIndex = 3 Or cboSearch_Type1.SelectedIndex = 6) Then
            sSearch = "[Contain, Like, Not Like] cannot be used with numeric searches."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            cboSearch_Type1.Focus()
            Exit Sub
        End If

        If (cboSearch_Fields2.SelectedIndex = 3 Or cboSearch_Fields2.SelectedIndex = 8 Or cboSearch_Fields2.SelectedIndex = 16) And _
            (cboSearch_Type2.SelectedIndex = 0 Or cboSearch_Type2.SelectedIndex = 3 Or cboSearch_Type2.SelectedIndex = 6) Then
            sSearch = "[Contain, Like, Not Like] cannot be used with numeric searches."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            cboSearch_Type2.Focus()
            Exit Sub
        End If

        If (cboSearch_Fields3.SelectedIndex = 3 Or cboSearch_Fields3.SelectedIndex = 8 Or cboSearch_Fields3.SelectedIndex = 16) And _
            (cboSearch_Type3.SelectedIndex = 0 Or cboSearch_Type3.SelectedIndex = 3 Or cboSearch_Type3.SelectedIndex = 6) Then
            sSearch = "[Contain, Like, Not Like] cannot be used with numeric searches."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
            cboSearch_Type3.Focus()
            Exit Sub
        End If

        ' Old results and the found count are cleared before the new query is built, so a search
        ' that finds nothing leaves an empty result, not stale rows.
        dsBook.Clear()
        cboEnquire_Type.SelectedIndex = 0
        lblSearch_Found.Text = "0"

        'Build search string
        'strip out text not needed for table searched

        sField = "R.i" & cboSearch_Fields1.Text

        ' The field text becomes a column name by adding the R.i prefix, so Title becomes
        ' R.iTitle. Category, Type and Rating are searched by their description, so they are sent
        ' to the joined lookup tables instead.
        If sField = "R.iCategory" Then
            sField = "C.iDescription"
        Else
            If sField = "R.iType" Then
                sField = "T.iDescription"
            Else
                If sField = "R.iRating" Then
                    sField = "X.iDescription"
                End If
            End If
        End If

        ' The joins in the Where clause keep only records whose type, category and rating ids all
        ' exist in their lookup tables. The description columns are aliased so that PopulateView
        ' can read them by name.
        sSearch = "Select R.*,T.iDescription iTypeDescription,C.iDescription iCategoryDescription,X.iDescription iRateDescription " & _
                  "From tRecords R,tType T,tCategory C,tRate X " & _
                  "Where T.iTypeId=R.iTypeid and C.iCategoryId=R.iCategoryid and  X.iRateId=R.iRateid and " & sField

        'if selected use field combosearch

        Select Case cboSearch_Type1.SelectedIndex

            Case 0 ' contain
                sType = " Like '%"
            Case 1 ' =
                sType = " = "
            Case 2 ' >
                sType = " > "
            Case 3 ' like
                sType = " Like '"
            Case 4 ' <
                sType = " < "
            Case 5 ' <>
                sType = " <> "
            Case 6 ' not like
                sType = " not like '"

        End Select

        ' Worked examples: a numeric field with > and 5 appends " >  5". Contain with O'Brien
        ' appends " Like '%O''Brien%'". Like with abc appends " Like 'abc%'", which is a prefix
        ' match. = with abc appends " =  'abc'". Doubling each quote stops a quote in the text
        ' from ending the SQL string early.
        If (cboSearch_Fields1.SelectedIndex = 3 Or cboSearch_Fields1.SelectedIndex = 8 Or cboSearch_Fields1.SelectedIndex = 16) Then
            sSearch = sSearch & sType & " " & txtSearch_Text1.Text
        Else
            If (cboSearch_Type1.SelectedIndex = 0 Or cboSearch_Type1.SelectedIndex = 3 Or cboSearch_Type1.SelectedIndex = 6) Then
                sSearch = sSearch & sType & Replace(txtSearch_Text1.Text, "'", "''") & "%'"
            Else
                sSearch = sSearch & sType & " '" & Replace(txtSearch_Text1.Text, "'", "''") & "'"
            End If
        End If

        'Repeat for optional search on 2nd field

        If cboSearch_Fields2.SelectedIndex > 0 Then

            ' Extra rows are joined with and, so a record must match every filled row.
            sWhereType = " and "

            ' Row 2 uses the same column mapping, operator choice and quoting as row 1.
            sField = "R.i" & cboSearch_Fields2.Text

            If sField = "R.iCategory" Then
                sField = "C.iDescription"
            Else
                If sField = "R.iType" Then
                    sField = "T.iDescription"
                Else
                    If sField = "R.iRating" Then
                        sField = "X.iDescription"
                    End If
                End If
            End If

            sSearch = sSearch & sWhereType & sField

            Select Case cboSearch_Type2.SelectedIndex

                Case 0 ' contain
                    sType = " Like '%"
                Case 1 ' =
                    sType = " = "
                Case 2 ' >
                    sType = " > "
                Case 3 ' like
                    sType = " Like '"
                Case 4 ' <
                    sType = " < "
                Case 5 ' <>
                    sType = " <> "
                Case 6 ' not like
                    sType = " not like '"

            End Select

            If (cboSearch_Fields2.SelectedIndex = 3 Or cboSearch_Fields2.SelectedIndex = 8 Or cboSearch_Fields2.SelectedIndex = 16) Then
                sSearch = sSearch & sType & " " & txtSearch_Text2.Text
            Else
                If (cboSearch_Type2.SelectedIndex = 0 Or cboSearch_Type2.SelectedIndex = 3 Or cboSearch_Type2.SelectedIndex = 6) Then
                    sSearch = sSearch & sType & Replace(txtSearch_Text2.Text, "'", "''") & "%'"
                Else
                    sSearch = sSearch & sType & " '" & Replace(txtSearch_Text2.Text, "'", "''") & "'"
                End If
            End If

        End If

        ' repeat for optional search on 3rd field

        If cboSearch_Fields3.SelectedIndex > 0 Then

            sWhereType = " and "

            ' Row 3 repeats the same steps as row 2.
            sField = "R.i" & cboSearch_Fields3.Text

            If sField = "R.iCategory" Then
                sField = "C.iDescription"
            Else
                If sField = "R.iType" Then
                    sField = "T.iDescription"
                Else
                    If sField = "R.iRating" Then
                        sField = "X.iDescription"
                    End If
                End If
            End If

            sSearch = sSearch & sWhereType & sField

            Select Case cboSearch_Type3.SelectedIndex

                Case 0 ' contain
                    sType = " Like '%"
                Case 1 ' =
                    sType = " = "
                Case 2 ' >
                    sType = " > "
                Case 3 ' like
                    sType = " Like '"
                Case 4 ' <
                    sType = " < "
                Case 5 ' <>
                    sType = " <> "
                Case 6 ' not like
                    sType = " not like '"

            End Select

            If (cboSearch_Fields3.SelectedIndex = 3 Or cboSearch_Fields3.SelectedIndex = 8 Or cboSearch_Fields3.SelectedIndex = 16) Then
                sSearch = sSearch & sType & " " & txtSearch_Text3.Text
            Else
                If (cboSearch_Type3.SelectedIndex = 0 Or cboSearch_Type3.SelectedIndex = 3 Or cboSearch_Type3.SelectedIndex = 6) Then
                    sSearch = sSearch & sType & Replace(txtSearch_Text3.Text, "'", "''") & "%'"
                Else
                    sSearch = sSearch & sType & " '" & Replace(txtSearch_Text3.Text, "'", "''") & "'"
                End If
            End If

        End If

        'strip out text not needed for order by field

        sField = "R.i" & cboSearch_Order.Text

        ' The sort column uses the same mapping, so sorting by Category orders by the category
        ' description, not by its id.
        If sField = "R.iCategory" Then
            sField = "C.iDescription"
        Else
            If sField = "R.iType" Then
                sField = "T.iDescription"
            Else
                If sField = "R.iRating" Then
                    sField = "X.iDescription"
                End If
            End If
        End If

        sSearch = sSearch & " Order by " & sField

        ShowWaitCursor(True)

        ' fSearchDB runs the finished statement, and False is taken to mean no rows. On success,
        ' the count shown comes from the default view of dtRecords.
        If fSearchDB(sSearch) = False Then
            sSearch = "No records found."
            MsgBox(sSearch, MsgBoxStyle.OKOnly, gvMsgHeader)
        Else
            lblSearch_Found.Text = dtRecords.DefaultView.Count
            cboEnquire_Type.SelectedIndex = 0
        End If

        ShowWaitCursor(False)

        ' impMenu is turned off after each search and turned back on only when txtSearch_Text1
        ' gets focus.
        impMenu.Enabled = False

    End Sub

    Private Sub btnSearch_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch_Cancel.Click

        ' Cancel drops the loaded results as well as resetting the search controls and details.
        dsBook.Clear()
        cboEnquire_Type.SelectedIndex = 0

        ClearSearch()
        impMenu.Enabled = False

    End Sub

    Private Sub txtSearch_Text1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch_Text1.GotFocus
        ' Turns impMenu back on when the first search text box gets focus.
        impMenu.Enabled = True
    End Sub

    'Enquire functions
    Private Sub PopulateView(ByVal MyRecordid As Integer)

        'Get book record
        'Display result from search

        Dim sSearch As String
        Dim sText As String
        Dim drRecord() As DataRow

        ' This filter for DataTable.Select works on the rows already loaded by the last search,
        ' not on the database. For example, id 42 gives iRecordId=42.
        sSearch = "iRecordId=" & MyRecordid

        Try

            drRecord = dtRecords.Select(sSearch)

            ' Only the first matching row is used. If the id is not in dtRecords, indexing fails
            ' and the general Catch below shows the message.
            txtDetails_Title.Text = drRecord(0)("iTitle")
            txtDetails_Author.Text = drRecord(0)("iAuthor")
            txtDetails_Publisher.Text = drRecord(0)("iPublisher")
            ' The combos are matched by description text, so the value must already be in the
            ' combo's item list for the selection to take.
            cboDetails_Type.SelectedItem = drRecord(0)("iTypeDescription")
            cboDetails_Category.SelectedItem = drRecord(0)("iCategoryDescription")
            cboDetails_Rate.SelectedItem = drRecord(0)("iRateDescription")
            txtDetails_ISBN.Text = drRecord(0)("iIsbn")
            txtDetails_Edition.Text = drRecord(0)("iEdition")
            txtDetails_Volume.Text = drRecord(0)("iVolume")
            txtDetails_Issue.Text = drRecord(0)("iIssue")
            txtDetails_Published.Text = drRecord(0)("iPublished")
            txtDetails_Pages.Text = drRecord(0)("iPages")
            ' The ####0.00 format always gives two decimals, so 12.5 shows as 12.50.
            txtDetails_Cost.Text = Format(drRecord(0)("iCost"), "####0.00")
            txtDetails_Value.Text = Format(drRecord(0)("iValue"), "####0.00")
            txtDetails_Location.Text = drRecord(0)("iLocation")
            txtDetails_Search.Text = drRecord(0)("iSearch")
            txtDetails_Remarks.Text = drRecord(0)("iRemarks")

            If pbxDetails_Image.Image IsNot Nothing Then
                pbxDetails_Image.Image.Dispose()
                pbxDetails_Image.Image = Nothing
            End If

            ' The previous image is disposed before the new path is shown, so a record without an
            ' image never keeps the last picture.
            txtDetails_Path.Text = drRecord(0)("iImage")

            'Look for and set image
            If txtDetails_Path.Text <> "" Then
                ' SetImage is called only for a non-empty path. An empty path leaves the box blank
                ' after the dispose above.
                SetImage(txtDetails_Path.Text)
            End If

            ' gvRecordId changes only after every field has loaded, so an exception leaves it on
            ' the previous record.
            gvRecordId = MyRecordid

        Catch e As SqlCeException

            ' The wait cursor is reset before the message box, so it does not stay busy while the
            ' message is open.
            ShowWaitCursor(False)

            sText = e.Message

            MsgBox(sText, MsgBoxStyle.OKOnly, gvMsgHeader)

        Catch e As Exception

            ShowWaitCursor(False)

            sText = e.Message

            MsgBox(sText, MsgBoxStyle.OKOnly, gvMsgHeader)

        End Try


    End Sub

    Private Sub btnView_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView_Start.Click

        'Check for records - if none return list not populated
        'Select item from 1st position in subsequent procedure

        If Val(lblSearch_Found.Text) > 0 Then
            ' Moves the grid to its first row and passes column 18 of that row to PopulateView as
            ' the record id. This happens only when the found count is above zero.
            dgdEnquire.CurrentRowIndex = 0
            PopulateView(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 18))
        End If

    End Sub

#End Region

End Class
