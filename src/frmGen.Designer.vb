Partial Class frmGen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents pnlGfx As System.Windows.Forms.Panel
    Friend WithEvents pnlList As System.Windows.Forms.Panel
    Friend WithEvents pnlParam As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboGen_Cal2 As System.Windows.Forms.ComboBox
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents cboGen_Grp As System.Windows.Forms.ComboBox
    Friend WithEvents cboGen_Ser2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGen_Ser1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboGen_Cal1 As System.Windows.Forms.ComboBox
    Friend WithEvents tbrList As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbrchart As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbrGen As System.Windows.Forms.ToolBar
    Friend WithEvents tbrcal As System.Windows.Forms.ToolBarButton
    Friend WithEvents ListView As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents pnlBack As System.Windows.Forms.Panel
    Friend WithEvents pbxGen_All As System.Windows.Forms.PictureBox
    Friend WithEvents pbxGen_Red As System.Windows.Forms.PictureBox
    Friend WithEvents pbxGen_Blue As System.Windows.Forms.PictureBox
    Friend WithEvents pbxGen_Line As System.Windows.Forms.PictureBox
    Friend WithEvents pbxGen_Bar As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents rbtMain As System.Windows.Forms.RadioButton
    Friend WithEvents rbtLoan As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGen))
        Me.pnlParam = New System.Windows.Forms.Panel
        Me.btnClear = New System.Windows.Forms.Button
        Me.cboGen_Cal2 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnGenerate = New System.Windows.Forms.Button
        Me.cboGen_Grp = New System.Windows.Forms.ComboBox
        Me.cboGen_Ser2 = New System.Windows.Forms.ComboBox
        Me.cboGen_Ser1 = New System.Windows.Forms.ComboBox
        Me.cboGen_Cal1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnlList = New System.Windows.Forms.Panel
        Me.ListView = New System.Windows.Forms.ListView
        Me.pnlGfx = New System.Windows.Forms.Panel
        Me.pnlBack = New System.Windows.Forms.Panel
        Me.pbxGen_All = New System.Windows.Forms.PictureBox
        Me.pbxGen_Red = New System.Windows.Forms.PictureBox
        Me.pbxGen_Blue = New System.Windows.Forms.PictureBox
        Me.pbxGen_Line = New System.Windows.Forms.PictureBox
        Me.pbxGen_Bar = New System.Windows.Forms.PictureBox
        Me.tbrGen = New System.Windows.Forms.ToolBar
        Me.tbrcal = New System.Windows.Forms.ToolBarButton
        Me.tbrList = New System.Windows.Forms.ToolBarButton
        Me.tbrchart = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.rbtMain = New System.Windows.Forms.RadioButton
        Me.rbtLoan = New System.Windows.Forms.RadioButton
        Me.pnlParam.BackColor = System.Drawing.Color.Lavender
        Me.pnlParam.Size = New System.Drawing.Size(240, 232)
        Me.btnClear.Location = New System.Drawing.Point(88, 174)
        Me.btnClear.Text = "Clear"
        Me.cboGen_Cal2.Items.Add("<Select Calculation>")
        Me.cboGen_Cal2.Items.Add("Count")
        Me.cboGen_Cal2.Items.Add("Sum")
        Me.cboGen_Cal2.Items.Add("Max")
        Me.cboGen_Cal2.Items.Add("Min")
        Me.cboGen_Cal2.Items.Add("Avg")
        Me.cboGen_Cal2.Location = New System.Drawing.Point(80, 97)
        Me.cboGen_Cal2.Size = New System.Drawing.Size(152, 21)
        Me.cboGen_Cal2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label8.Location = New System.Drawing.Point(8, 99)
        Me.Label8.Size = New System.Drawing.Size(96, 20)
        Me.Label8.Text = "Calculation"
        Me.btnGenerate.Location = New System.Drawing.Point(160, 174)
        Me.btnGenerate.Text = "Generate"
        Me.cboGen_Grp.Location = New System.Drawing.Point(80, 148)
        Me.cboGen_Grp.Size = New System.Drawing.Size(152, 21)
        Me.cboGen_Grp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGen_Ser2.Location = New System.Drawing.Point(80, 120)
        Me.cboGen_Ser2.Size = New System.Drawing.Size(152, 21)
        Me.cboGen_Ser2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGen_Ser1.Location = New System.Drawing.Point(80, 69)
        Me.cboGen_Ser1.Size = New System.Drawing.Size(152, 21)
        Me.cboGen_Ser1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGen_Cal1.Items.Add("<Select Calculation>")
        Me.cboGen_Cal1.Items.Add("Count")
        Me.cboGen_Cal1.Items.Add("Sum")
        Me.cboGen_Cal1.Items.Add("Max")
        Me.cboGen_Cal1.Items.Add("Min")
        Me.cboGen_Cal1.Items.Add("Avg")
        Me.cboGen_Cal1.Location = New System.Drawing.Point(80, 46)
        Me.cboGen_Cal1.Size = New System.Drawing.Size(152, 21)
        Me.cboGen_Cal1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label4.Location = New System.Drawing.Point(8, 48)
        Me.Label4.Size = New System.Drawing.Size(96, 20)
        Me.Label4.Text = "Calculation"
        Me.Label5.Location = New System.Drawing.Point(8, 71)
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.Text = "Series 1"
        Me.Label6.Location = New System.Drawing.Point(8, 121)
        Me.Label6.Size = New System.Drawing.Size(96, 20)
        Me.Label6.Text = "Series 2"
        Me.Label7.Location = New System.Drawing.Point(8, 151)
        Me.Label7.Text = "Group By"
        Me.pnlList.BackColor = System.Drawing.Color.Lavender
        Me.pnlList.Controls.Add(Me.ListView)
        Me.pnlList.Size = New System.Drawing.Size(240, 232)
        Me.ListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView.Location = New System.Drawing.Point(7, 7)
        Me.ListView.Size = New System.Drawing.Size(226, 177)
        Me.ListView.View = System.Windows.Forms.View.Details
        Me.pnlGfx.BackColor = System.Drawing.Color.Lavender
        Me.pnlGfx.Controls.Add(Me.pnlBack)
        Me.pnlGfx.Size = New System.Drawing.Size(240, 232)
        Me.pnlBack.BackColor = System.Drawing.Color.Black
        Me.pnlBack.Location = New System.Drawing.Point(120, 190)
        Me.pnlBack.Size = New System.Drawing.Size(106, 21)
        Me.pbxGen_All.Image = CType(resources.GetObject("pbxGen_All.Image"), System.Drawing.Image)
        Me.pbxGen_All.Location = New System.Drawing.Point(84, 0)
        Me.pbxGen_All.Size = New System.Drawing.Size(21, 21)
        Me.pbxGen_Red.Image = CType(resources.GetObject("pbxGen_Red.Image"), System.Drawing.Image)
        Me.pbxGen_Red.Location = New System.Drawing.Point(63, 0)
        Me.pbxGen_Red.Size = New System.Drawing.Size(21, 21)
        Me.pbxGen_Blue.Image = CType(resources.GetObject("pbxGen_Blue.Image"), System.Drawing.Image)
        Me.pbxGen_Blue.Location = New System.Drawing.Point(42, 0)
        Me.pbxGen_Blue.Size = New System.Drawing.Size(21, 21)
        Me.pbxGen_Line.Image = CType(resources.GetObject("pbxGen_Line.Image"), System.Drawing.Image)
        Me.pbxGen_Line.Location = New System.Drawing.Point(21, 0)
        Me.pbxGen_Line.Size = New System.Drawing.Size(21, 21)
        Me.pbxGen_Bar.Image = CType(resources.GetObject("pbxGen_Bar.Image"), System.Drawing.Image)
        Me.pbxGen_Bar.Size = New System.Drawing.Size(21, 21)
        Me.tbrGen.Buttons.Add(Me.tbrcal)
        Me.tbrGen.Buttons.Add(Me.tbrList)
        Me.tbrGen.Buttons.Add(Me.tbrchart)
        Me.tbrGen.ImageList = Me.ImageList1
        Me.tbrGen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tbrcal.ImageIndex = 3
        Me.tbrList.ImageIndex = 2
        Me.tbrchart.ImageIndex = 1
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ColumnHeader1.Text = "ColumnHeader"
        Me.ColumnHeader1.Width = 60
        Me.ColumnHeader2.Text = "ColumnHeader"
        Me.ColumnHeader2.Width = 60
        Me.ColumnHeader3.Text = "ColumnHeader"
        Me.ColumnHeader3.Width = 60
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 231)
        Me.PictureBox1.Size = New System.Drawing.Size(240, 42)
        Me.rbtMain.Checked = True
        Me.rbtMain.Location = New System.Drawing.Point(13, 16)
        Me.rbtMain.Text = "Main Data"
        Me.rbtLoan.Location = New System.Drawing.Point(128, 16)
        Me.rbtLoan.Text = "Loan Data"
        Me.pnlParam.Controls.Add(Me.rbtLoan)
        Me.pnlParam.Controls.Add(Me.rbtMain)
        Me.pnlParam.Controls.Add(Me.btnClear)
        Me.pnlParam.Controls.Add(Me.cboGen_Cal2)
        Me.pnlParam.Controls.Add(Me.Label8)
        Me.pnlParam.Controls.Add(Me.btnGenerate)
        Me.pnlParam.Controls.Add(Me.cboGen_Grp)
        Me.pnlParam.Controls.Add(Me.cboGen_Ser2)
        Me.pnlParam.Controls.Add(Me.cboGen_Ser1)
        Me.pnlParam.Controls.Add(Me.cboGen_Cal1)
        Me.pnlParam.Controls.Add(Me.Label4)
        Me.pnlParam.Controls.Add(Me.Label5)
        Me.pnlParam.Controls.Add(Me.Label6)
        Me.pnlParam.Controls.Add(Me.Label7)
        Me.pnlBack.Controls.Add(Me.pbxGen_All)
        Me.pnlBack.Controls.Add(Me.pbxGen_Red)
        Me.pnlBack.Controls.Add(Me.pbxGen_Blue)
        Me.pnlBack.Controls.Add(Me.pbxGen_Line)
        Me.pnlBack.Controls.Add(Me.pbxGen_Bar)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.Controls.Add(Me.pnlParam)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.pnlGfx)
        Me.Controls.Add(Me.pnlList)
        Me.Controls.Add(Me.tbrGen)
        Me.ClientSize = New System.Drawing.Size(240, 301)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Selnorex Books"

    End Sub

End Class
