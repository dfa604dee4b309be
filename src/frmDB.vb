' Database maintenance form. It refreshes size, record count and current path through pLoadDbStats
' when it loads, after a successful compact, and after a purge. Purge asks for confirmation, then
' either deletes and recreates the database file or empties it in place, and finally clears the
' dsBook dataset. The path buttons update the path text box only when the path routine reports
' success. The Keep and Sample check boxes exclude each other.
Partial Public Class frmDB

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btnDB_Compact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDB_Compact.Click
        ' Stats are reloaded only when pCompactDb returns True, and the backup box's state is
        ' passed straight through.
        If pCompactDb(cbxDb_backup.Checked) = True Then
            Call pLoadDbStats(lblDB_Size, lblDB_Records, txtDb_Current)
        End If
    End Sub

    Private Sub frmDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call pLoadDbStats(lblDB_Size, lblDB_Records, txtDb_Current)
    End Sub

    Private Sub btnDb_Purge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDb_Purge.Click
        Dim vRetVal As Integer

        vRetVal = MsgBox("This action will delete all records found in current database. Ok to Continue?", MsgBoxStyle.YesNo, gvMsgHeader)
        ' Only an explicit No cancels, so the purge goes ahead on Yes.
        If vRetVal = vbNo Then
            Exit Sub
        End If
        ShowWaitCursor(True)
        'This option doesn't delete the
        'database file, resuses it
        If cbxDB_Keep.Checked = False Then
            ' The file is removed first so pCreateDB builds it afresh from the name and the Sample
            ' box's state.
            If System.IO.File.Exists(gvCurrentFolder & gvDatabaseName) Then
                System.IO.File.Delete(gvCurrentFolder & gvDatabaseName)
            End If
            pCreateDB(cbxDB_Sample.Checked, gvDatabaseName)
        Else
            ' With Keep checked the file stays and pDeleteDB runs instead, so the Sample choice
            ' plays no part here.
            Call pDeleteDB()
        End If
        Call pLoadDbStats(lblDB_Size, lblDB_Records, txtDb_Current)

        'We are rebuilding the database, purge table
        dsBook.Clear()

        ShowWaitCursor(False)
        vRetVal = MsgBox("Database has been purged.", MsgBoxStyle.OkOnly, gvMsgHeader)
    End Sub

    Private Sub btnDB_Path_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDB_Path.Click

        If gpDBPath() = True Then
            txtDb_Current.Text = gvCurrentDatabase
            MsgBox("Database path changed successfully.", MsgBoxStyle.OkOnly, gvMsgHeader)
        End If

    End Sub

    Private Sub btnDb_Default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDb_Default.Click

        If gpDBDefaultPath() = True Then
            txtDb_Current.Text = gvCurrentDatabase
            MsgBox("Database reset to original settings.", MsgBoxStyle.OkOnly, gvMsgHeader)
        End If
    End Sub

    Private Sub cbxDB_Keep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxDB_Keep.Click
        ' Checking Keep clears Sample, but unchecking it leaves Sample unchanged.
        If cbxDB_Keep.Checked = True Then
            cbxDB_Sample.Checked = False
        End If
    End Sub

    Private Sub cbxDB_Sample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxDB_Sample.Click
        If cbxDB_Sample.Checked = True Then
            cbxDB_Keep.Checked = False
        End If
    End Sub

End Class
