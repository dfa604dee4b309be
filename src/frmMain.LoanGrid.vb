Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Executed Functions

#Region "Executed Functions"

#Region "Navigation buttons"
    Private Sub btnLoan_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoan_Next.Click
        'Move to next record unless at the last already
        If dgdLoan.CurrentRowIndex < CType(lblLoan_Found.Text, Integer) - 1 Then
            ' The row count is parsed from lblLoan_Found, so that label must match the grid. With
            ' 5 found the last index is 4 and the step stops there.
            dgdLoan.CurrentRowIndex = dgdLoan.CurrentRowIndex + 1
            lPopulateFields()
        End If
    End Sub
    ''' <summary>
    ''' Moves to the last found row only when the count is above zero. With 5 found the index
    ''' becomes 4.
    ''' </summary>
    Private Sub btnLoan_End_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoan_End.Click
        'VIrtually Unused
        'As is: displays last record in found recordset

        If CType(lblLoan_Found.Text, Integer) > 0 Then
            'Records Entered
            dgdLoan.CurrentRowIndex = CType(lblLoan_Found.Text, Integer) - 1
            lPopulateFields()
        End If
    End Sub
#End Region

#Region "Generate Grids"
    Private Sub bntGrid_Loaned_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bntGrid_Loaned.Click
        'Grid list of borrowed records to date - Live and overdue
        'Assign the Sort By Field from the combo box control
        Dim sSearch As String
        sSearch = "Select * from tLoan"
        sSearch = sSearch & " Order by " & fSortBy(cboLoan_Sort.SelectedIndex)

        ' Reset before searching so a failed search leaves a count of 0 and the navigation buttons
        ' still parse a number.
        lblLoan_Found.Text = "0"
        lblLoan_SearchType.Text = "Listed : All Loaned Records"
        If fSearchLoanDB(sSearch, False) = True Then
            ' The navigation buttons treat this count as the number of grid rows.
            lblLoan_Found.Text = CType(dtLoan.DefaultView.Count, String)
        End If
    End Sub
    Private Sub bntGrid_Orverdue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bntGrid_Orverdue.Click
        'Grid Overdue Listings via current date mechanism
        Dim sSearch As String
        ' The query holds one positional "?" parameter. This call passes True where the
        ' all-records list passes False.
        sSearch = "Select * from tLoan Where iDateIn<?"
        sSearch = sSearch & " Order by " & fSortBy(cboLoan_Sort.SelectedIndex)

        lblLoan_Found.Text = "0"
        lblLoan_SearchType.Text = "Listed : Overdue Records"
        If fSearchLoanDB(sSearch, True) = True Then
            lblLoan_Found.Text = CType(dtLoan.DefaultView.Count, String)
        End If
    End Sub
    ''' <summary>
    ''' Reads cboLoan_Sort directly. Entries 0 to 5 map to these columns in this order, and any
    ''' other index, such as -1, leaves the result Nothing.
    ''' </summary>
    Private Function fSortBy(ByVal MyIndex As Object) As String
        'Set the order by column in sql for the grid function
        Select Case cboLoan_Sort.SelectedIndex
            Case 0
                'Title
                fSortBy = "iTitle"
            Case 1
                'Owner
                fSortBy = "iOwner"
            Case 2
                'Person
                fSortBy = "iToWhom"
            Case 3
                'Date Out
                fSortBy = "iDateOut"
            Case 4
                'Date In
                fSortBy = "iDateIn"
            Case 5
                'Record No
                fSortBy = "iRecordId"
        End Select
    End Function


    Private Sub dgdLoan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgdLoan.Click
        ' Reading a cell of an empty grid can throw IndexOutOfRangeException. It is ignored, so
        ' the click does nothing.
        Try
            'Confirm a selection on the datagrid has occured
            If dgdLoan.CurrentRowIndex > -1 And dgdLoan(dgdLoan.CurrentRowIndex, 0).ToString() <> "" Then
                'Valid Selection has been made
                lPopulateFields()
            End If
        Catch ex As System.IndexOutOfRangeException
        End Try
    End Sub

    Private Sub lPopulateFields()

        ' Grid columns 0 to 5 must stay in this order: title, owner, person, date out, date in,
        ' record id.
        txtLoan_Title.Text = dgdLoan(dgdLoan.CurrentRowIndex, 0)
        txtLoan_Owner.Text = dgdLoan(dgdLoan.CurrentRowIndex, 1)
        txtLoan_ToWhom.Text = dgdLoan(dgdLoan.CurrentRowIndex, 2)
        dtpDateOut.Value = dgdLoan(dgdLoan.CurrentRowIndex, 3)
        dtpDateIn.Value = dgdLoan(dgdLoan.CurrentRowIndex, 4)
        txtLoan_RecordId.Text = dgdLoan(dgdLoan.CurrentRowIndex, 5)
        ' Overdue means the date in is at least one day before today. Due yesterday gives 1 and
        ' shows the flag; due today gives 0 and hides it.
        txtLoan_Status.Text = "Loaned Out"
        'Check if we are overdue
        If DateDiff(DateInterval.Day, dtpDateIn.Value, Today) > 0 Then
            'Overdue
            lblLoan_Overdue.Visible = True
        Else
            lblLoan_Overdue.Visible = False
        End If
    End Sub

    Private Sub bntGrid_Export_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bntGrid_Export.Click
        ' An empty grid throws IndexOutOfRangeException here and gets the same message as a blank
        ' first cell.
        Try
            'Confirm we have a grid of something
            If dgdLoan.CurrentRowIndex > -1 And dgdLoan(dgdLoan.CurrentRowIndex, 0).ToString() <> "" Then
                'Datagrid has records to export
                gpDbLoanExport(0)
            Else
                MsgBox("No records to export.", MsgBoxStyle.OkOnly, gvMsgHeader)
                Exit Sub
            End If
        Catch ex As System.IndexOutOfRangeException
            MsgBox("No records to export.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Exit Sub
        End Try
    End Sub

#End Region

#Region "Menu Items"
    Private Sub mitReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mitReport.Click
        'Desktop general form for miscellaneous setup
        Dim MyForm As New frmGen
        ' Shown modeless, so each click opens another frmGen instance.
        MyForm.Show()
    End Sub
#End Region

#End Region
#Region " Windows Form Designer generated code "

#End Region

End Class
