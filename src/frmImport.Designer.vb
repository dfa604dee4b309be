Partial Public Class frmImport
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlInOut As System.Windows.Forms.Panel
    Friend WithEvents cbxInOut_Image As System.Windows.Forms.CheckBox
    Friend WithEvents btnInOut_Act As System.Windows.Forms.Button
    Friend WithEvents btnInOut_File As System.Windows.Forms.Button
    Friend WithEvents txtInOut_Path As System.Windows.Forms.TextBox
    Friend WithEvents btnInOut_Test As System.Windows.Forms.Button
    Friend WithEvents cboInOut_Seperator As System.Windows.Forms.ComboBox
    Friend WithEvents cbxInOut_Remarks As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Location As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Pages As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Search As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Published As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Value As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Cost As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Volume As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Issue As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Edition As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_ISBN As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Rate As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Category As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Type As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Publisher As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Author As System.Windows.Forms.CheckBox
    Friend WithEvents cbxInOut_Title As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents pbxInOut_Import As System.Windows.Forms.PictureBox

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmImport))
        Me.pnlInOut = New System.Windows.Forms.Panel
        Me.cbxInOut_Image = New System.Windows.Forms.CheckBox
        Me.btnInOut_Act = New System.Windows.Forms.Button
        Me.btnInOut_File = New System.Windows.Forms.Button
        Me.txtInOut_Path = New System.Windows.Forms.TextBox
        Me.btnInOut_Test = New System.Windows.Forms.Button
        Me.cboInOut_Seperator = New System.Windows.Forms.ComboBox
        Me.cbxInOut_Remarks = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Location = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Pages = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Search = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Published = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Value = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Cost = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Volume = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Issue = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Edition = New System.Windows.Forms.CheckBox
        Me.cbxInOut_ISBN = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Rate = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Category = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Type = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Publisher = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Author = New System.Windows.Forms.CheckBox
        Me.cbxInOut_Title = New System.Windows.Forms.CheckBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.pbxInOut_Import = New System.Windows.Forms.PictureBox
        '
        'pnlInOut
        '
        Me.pnlInOut.BackColor = System.Drawing.Color.Khaki
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Image)
        Me.pnlInOut.Controls.Add(Me.btnInOut_Act)
        Me.pnlInOut.Controls.Add(Me.btnInOut_File)
        Me.pnlInOut.Controls.Add(Me.txtInOut_Path)
        Me.pnlInOut.Controls.Add(Me.btnInOut_Test)
        Me.pnlInOut.Controls.Add(Me.cboInOut_Seperator)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Remarks)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Location)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Pages)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Search)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Published)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Value)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Cost)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Volume)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Issue)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Edition)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_ISBN)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Rate)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Category)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Type)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Publisher)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Author)
        Me.pnlInOut.Controls.Add(Me.cbxInOut_Title)
        Me.pnlInOut.Controls.Add(Me.Label18)
        Me.pnlInOut.Controls.Add(Me.pbxInOut_Import)
        Me.pnlInOut.Size = New System.Drawing.Size(256, 297)
        '
        'cbxInOut_Image
        '
        Me.cbxInOut_Image.Checked = True
        Me.cbxInOut_Image.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Image.Location = New System.Drawing.Point(128, 156)
        Me.cbxInOut_Image.Size = New System.Drawing.Size(56, 20)
        Me.cbxInOut_Image.Text = "Image"
        '
        'btnInOut_Act
        '
        Me.btnInOut_Act.Location = New System.Drawing.Point(177, 220)
        Me.btnInOut_Act.Size = New System.Drawing.Size(50, 20)
        Me.btnInOut_Act.Text = "Import"
        '
        'btnInOut_File
        '
        Me.btnInOut_File.Location = New System.Drawing.Point(160, 32)
        Me.btnInOut_File.Text = "Open File"
        '
        'txtInOut_Path
        '
        Me.txtInOut_Path.Location = New System.Drawing.Point(16, 8)
        Me.txtInOut_Path.ReadOnly = True
        Me.txtInOut_Path.Size = New System.Drawing.Size(216, 20)
        Me.txtInOut_Path.Text = ""
        '
        'btnInOut_Test
        '
        Me.btnInOut_Test.Location = New System.Drawing.Point(128, 220)
        Me.btnInOut_Test.Size = New System.Drawing.Size(50, 20)
        Me.btnInOut_Test.Text = "Test"
        '
        'cboInOut_Seperator
        '
        Me.cboInOut_Seperator.Items.Add(",")
        Me.cboInOut_Seperator.Items.Add("#")
        Me.cboInOut_Seperator.Items.Add("~")
        Me.cboInOut_Seperator.Items.Add("|")
        Me.cboInOut_Seperator.Location = New System.Drawing.Point(128, 197)
        Me.cboInOut_Seperator.Size = New System.Drawing.Size(100, 21)
        Me.cboInOut_Seperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'cbxInOut_Remarks
        '
        Me.cbxInOut_Remarks.Checked = True
        Me.cbxInOut_Remarks.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Remarks.Location = New System.Drawing.Point(128, 120)
        Me.cbxInOut_Remarks.Size = New System.Drawing.Size(72, 20)
        Me.cbxInOut_Remarks.Text = "Remarks"
        '
        'cbxInOut_Location
        '
        Me.cbxInOut_Location.Checked = True
        Me.cbxInOut_Location.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Location.Location = New System.Drawing.Point(128, 103)
        Me.cbxInOut_Location.Size = New System.Drawing.Size(72, 20)
        Me.cbxInOut_Location.Text = "Location"
        '
        'cbxInOut_Pages
        '
        Me.cbxInOut_Pages.Checked = True
        Me.cbxInOut_Pages.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Pages.Location = New System.Drawing.Point(128, 86)
        Me.cbxInOut_Pages.Size = New System.Drawing.Size(56, 20)
        Me.cbxInOut_Pages.Text = "Pages"
        '
        'cbxInOut_Search
        '
        Me.cbxInOut_Search.Checked = True
        Me.cbxInOut_Search.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Search.Location = New System.Drawing.Point(128, 138)
        Me.cbxInOut_Search.Size = New System.Drawing.Size(56, 20)
        Me.cbxInOut_Search.Text = "Search"
        '
        'cbxInOut_Published
        '
        Me.cbxInOut_Published.Checked = True
        Me.cbxInOut_Published.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Published.Location = New System.Drawing.Point(128, 69)
        Me.cbxInOut_Published.Size = New System.Drawing.Size(72, 20)
        Me.cbxInOut_Published.Text = "Published"
        '
        'cbxInOut_Value
        '
        Me.cbxInOut_Value.Checked = True
        Me.cbxInOut_Value.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Value.Location = New System.Drawing.Point(128, 52)
        Me.cbxInOut_Value.Size = New System.Drawing.Size(64, 20)
        Me.cbxInOut_Value.Text = "Value"
        '
        'cbxInOut_Cost
        '
        Me.cbxInOut_Cost.Checked = True
        Me.cbxInOut_Cost.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Cost.Location = New System.Drawing.Point(16, 205)
        Me.cbxInOut_Cost.Size = New System.Drawing.Size(48, 20)
        Me.cbxInOut_Cost.Text = "Cost"
        '
        'cbxInOut_Volume
        '
        Me.cbxInOut_Volume.Checked = True
        Me.cbxInOut_Volume.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Volume.Location = New System.Drawing.Point(16, 187)
        Me.cbxInOut_Volume.Size = New System.Drawing.Size(64, 20)
        Me.cbxInOut_Volume.Text = "Volume"
        '
        'cbxInOut_Issue
        '
        Me.cbxInOut_Issue.Checked = True
        Me.cbxInOut_Issue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Issue.Location = New System.Drawing.Point(16, 170)
        Me.cbxInOut_Issue.Size = New System.Drawing.Size(48, 20)
        Me.cbxInOut_Issue.Text = "Issue"
        '
        'cbxInOut_Edition
        '
        Me.cbxInOut_Edition.Checked = True
        Me.cbxInOut_Edition.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Edition.Location = New System.Drawing.Point(16, 153)
        Me.cbxInOut_Edition.Size = New System.Drawing.Size(70, 20)
        Me.cbxInOut_Edition.Text = "Edition"
        '
        'cbxInOut_ISBN
        '
        Me.cbxInOut_ISBN.Checked = True
        Me.cbxInOut_ISBN.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_ISBN.Location = New System.Drawing.Point(16, 136)
        Me.cbxInOut_ISBN.Size = New System.Drawing.Size(70, 20)
        Me.cbxInOut_ISBN.Text = "ISBN No."
        '
        'cbxInOut_Rate
        '
        Me.cbxInOut_Rate.Checked = True
        Me.cbxInOut_Rate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Rate.Location = New System.Drawing.Point(16, 119)
        Me.cbxInOut_Rate.Size = New System.Drawing.Size(56, 20)
        Me.cbxInOut_Rate.Text = "Rating"
        '
        'cbxInOut_Category
        '
        Me.cbxInOut_Category.Checked = True
        Me.cbxInOut_Category.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Category.Location = New System.Drawing.Point(16, 102)
        Me.cbxInOut_Category.Size = New System.Drawing.Size(70, 20)
        Me.cbxInOut_Category.Text = "Category"
        '
        'cbxInOut_Type
        '
        Me.cbxInOut_Type.Checked = True
        Me.cbxInOut_Type.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Type.Location = New System.Drawing.Point(16, 85)
        Me.cbxInOut_Type.Size = New System.Drawing.Size(48, 20)
        Me.cbxInOut_Type.Text = "Type"
        '
        'cbxInOut_Publisher
        '
        Me.cbxInOut_Publisher.Checked = True
        Me.cbxInOut_Publisher.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Publisher.Location = New System.Drawing.Point(16, 68)
        Me.cbxInOut_Publisher.Size = New System.Drawing.Size(70, 20)
        Me.cbxInOut_Publisher.Text = "Publisher"
        '
        'cbxInOut_Author
        '
        Me.cbxInOut_Author.Checked = True
        Me.cbxInOut_Author.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Author.Location = New System.Drawing.Point(16, 51)
        Me.cbxInOut_Author.Size = New System.Drawing.Size(64, 20)
        Me.cbxInOut_Author.Text = "Author"
        '
        'cbxInOut_Title
        '
        Me.cbxInOut_Title.Checked = True
        Me.cbxInOut_Title.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxInOut_Title.Enabled = False
        Me.cbxInOut_Title.Location = New System.Drawing.Point(16, 34)
        Me.cbxInOut_Title.Size = New System.Drawing.Size(48, 20)
        Me.cbxInOut_Title.Text = "Title"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(128, 181)
        Me.Label18.Text = "File Seperator"
        '
        'pbxInOut_Import
        '
        Me.pbxInOut_Import.Image = CType(resources.GetObject("pbxInOut_Import.Image"), System.Drawing.Image)
        Me.pbxInOut_Import.Location = New System.Drawing.Point(0, 249)
        Me.pbxInOut_Import.Size = New System.Drawing.Size(240, 44)
        '
        'frmImport
        '
        Me.ClientSize = New System.Drawing.Size(240, 279)
        Me.Controls.Add(Me.pnlInOut)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Selnorex Books"

    End Sub

#End Region

End Class
