' Lets the user choose a text file and a field separator, then sends them to pReadFileToDB
' together with one checkbox state per field. The Import and Test buttons run the same checks
' before calling it. The only difference between them is the third argument: False for Import and
' True for Test. The Load handler sets the Import caption, which the Import click handler later
' checks before doing anything.
Imports System.Data.SqlServerCe
Imports System.Math
Imports System.Convert

Partial Public Class frmImport

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' btnInOut_Act_Click compares against this exact caption, so renaming it here would stop
        ' the Import button from doing anything.
        btnInOut_Act.Text = "Import"
        btnInOut_File.Text = "Open File"
        btnInOut_Test.Visible = True
    End Sub
    Private Sub btnInOut_File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInOut_File.Click
        Dim ldlgOpen As New OpenFileDialog
        ldlgOpen.Filter = "(*.txt)|*.txt"
        ldlgOpen.InitialDirectory = "c:\"
        ' Whatever path the dialog leaves in FileName is copied into the text box, and that text
        ' box is what both the Import and Test handlers read.
        ldlgOpen.ShowDialog()
        txtInOut_Path.Text = ldlgOpen.FileName
    End Sub
    Private Sub btnInOut_Act_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInOut_Act.Click
        ' ### File Path must be selected
        If txtInOut_Path.Text = "" And btnInOut_Act.Text = "Import" Then
            MsgBox("Please select file to import.", , gvMsgHeader)
            Exit Sub
        End If
        ' ### Separator must be selected
        If cboInOut_Seperator.Text = "" Then
            MsgBox("Please select file seperator.", , gvMsgHeader)
            cboInOut_Seperator.Focus()
            Exit Sub
        End If
        ' ### Send action code
        If btnInOut_Act.Text = "Import" Then
            ' The checkbox arguments are positional, so their order has to match pReadFileToDB's
            ' parameter list; passing False as the third argument marks this as a real import.
            pReadFileToDB(txtInOut_Path.Text, cboInOut_Seperator.Text, False, _
            cbxInOut_Title.Checked, cbxInOut_Author.Checked, cbxInOut_Publisher.Checked, _
            cbxInOut_Category.Checked, cbxInOut_Type.Checked, Me.cbxInOut_Rate.Checked, _
            cbxInOut_ISBN.Checked, cbxInOut_Published.Checked, cbxInOut_Value.Checked, _
            cbxInOut_Cost.Checked, cbxInOut_Edition.Checked, cbxInOut_Issue.Checked, _
            cbxInOut_Volume.Checked, cbxInOut_Pages.Checked, cbxInOut_Location.Checked, _
            cbxInOut_Search.Checked, cbxInOut_Remarks.Checked, cbxInOut_Image.Checked)
        Else
            ' Any caption other than "Import" ends the click without reading the file.
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The checks match the import path, except the path check here doesn't depend on the button
    ''' caption; the third argument is True to mark a test run.
    ''' </summary>
    Private Sub btnInOut_Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInOut_Test.Click
        ' ### File Path must be selected
        If txtInOut_Path.Text = "" Then
            MsgBox("Please select file to test.", , gvMsgHeader)
            Exit Sub
        End If
        ' ### Separator must be selected
        If cboInOut_Seperator.Text = "" Then
            MsgBox("Please select file seperator.", , gvMsgHeader)
            cboInOut_Seperator.Focus()
            Exit Sub
        End If
        ' ### Send action code for test
        pReadFileToDB(txtInOut_Path.Text, cboInOut_Seperator.Text, True, _
        cbxInOut_Title.Checked, cbxInOut_Author.Checked, cbxInOut_Publisher.Checked, _
        cbxInOut_Category.Checked, cbxInOut_Type.Checked, Me.cbxInOut_Rate.Checked, _
        cbxInOut_ISBN.Checked, cbxInOut_Published.Checked, cbxInOut_Value.Checked, _
        cbxInOut_Cost.Checked, cbxInOut_Edition.Checked, cbxInOut_Issue.Checked, _
        cbxInOut_Volume.Checked, cbxInOut_Pages.Checked, cbxInOut_Location.Checked, _
        cbxInOut_Search.Checked, cbxInOut_Remarks.Checked, cbxInOut_Image.Checked)
    End Sub
End Class
