Partial Public Class frmDB
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents pnlDB As System.Windows.Forms.Panel
    Friend WithEvents cbxDb_backup As System.Windows.Forms.CheckBox
    Friend WithEvents btnDB_Compact As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblDB_Records As System.Windows.Forms.Label
    Friend WithEvents lblDB_Size As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents txtDb_Current As System.Windows.Forms.TextBox
    Friend WithEvents btnDb_Purge As System.Windows.Forms.Button
    Friend WithEvents cbxDB_Sample As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnDB_Path As System.Windows.Forms.Button
    Friend WithEvents btnDb_Default As System.Windows.Forms.Button
    Friend WithEvents cbxDB_Keep As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDB))
        Me.pnlDB = New System.Windows.Forms.Panel
        Me.cbxDB_Keep = New System.Windows.Forms.CheckBox
        Me.btnDb_Default = New System.Windows.Forms.Button
        Me.btnDB_Path = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbxDB_Sample = New System.Windows.Forms.CheckBox
        Me.btnDb_Purge = New System.Windows.Forms.Button
        Me.cbxDb_backup = New System.Windows.Forms.CheckBox
        Me.btnDB_Compact = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblDB_Records = New System.Windows.Forms.Label
        Me.lblDB_Size = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDb_Current = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        '
        'pnlDB
        '
        Me.pnlDB.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.pnlDB.Controls.Add(Me.cbxDB_Keep)
        Me.pnlDB.Controls.Add(Me.btnDb_Default)
        Me.pnlDB.Controls.Add(Me.btnDB_Path)
        Me.pnlDB.Controls.Add(Me.Label1)
        Me.pnlDB.Controls.Add(Me.cbxDB_Sample)
        Me.pnlDB.Controls.Add(Me.btnDb_Purge)
        Me.pnlDB.Controls.Add(Me.cbxDb_backup)
        Me.pnlDB.Controls.Add(Me.btnDB_Compact)
        Me.pnlDB.Controls.Add(Me.Label6)
        Me.pnlDB.Controls.Add(Me.lblDB_Records)
        Me.pnlDB.Controls.Add(Me.lblDB_Size)
        Me.pnlDB.Controls.Add(Me.Label5)
        Me.pnlDB.Controls.Add(Me.Label4)
        Me.pnlDB.Controls.Add(Me.txtDb_Current)
        Me.pnlDB.Controls.Add(Me.Label3)
        Me.pnlDB.Controls.Add(Me.PictureBox1)
        Me.pnlDB.Size = New System.Drawing.Size(256, 297)
        '
        'cbxDB_Keep
        '
        Me.cbxDB_Keep.Location = New System.Drawing.Point(13, 190)
        Me.cbxDB_Keep.Size = New System.Drawing.Size(227, 20)
        Me.cbxDB_Keep.Text = "Keep Current Maintenance Records"
        '
        'btnDb_Default
        '
        Me.btnDb_Default.Location = New System.Drawing.Point(160, 66)
        Me.btnDb_Default.Text = "Default"
        '
        'btnDB_Path
        '
        Me.btnDB_Path.Location = New System.Drawing.Point(160, 45)
        Me.btnDB_Path.Text = "Path"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(8, 152)
        Me.Label1.Size = New System.Drawing.Size(184, 17)
        Me.Label1.Text = "Purge Current Database"
        '
        'cbxDB_Sample
        '
        Me.cbxDB_Sample.Location = New System.Drawing.Point(13, 208)
        Me.cbxDB_Sample.Size = New System.Drawing.Size(227, 20)
        Me.cbxDB_Sample.Text = "Create Sample Maintenance Records"
        '
        'btnDb_Purge
        '
        Me.btnDb_Purge.Location = New System.Drawing.Point(160, 169)
        Me.btnDb_Purge.Text = "Purge"
        '
        'cbxDb_backup
        '
        Me.cbxDb_backup.Checked = True
        Me.cbxDb_backup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxDb_backup.Location = New System.Drawing.Point(13, 112)
        Me.cbxDb_backup.Size = New System.Drawing.Size(120, 20)
        Me.cbxDb_backup.Text = "Back up database"
        '
        'btnDB_Compact
        '
        Me.btnDB_Compact.Location = New System.Drawing.Point(160, 112)
        Me.btnDB_Compact.Text = "Compact"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(8, 88)
        Me.Label6.Size = New System.Drawing.Size(184, 17)
        Me.Label6.Text = "Compact Current Database"
        '
        'lblDB_Records
        '
        Me.lblDB_Records.Location = New System.Drawing.Point(80, 64)
        Me.lblDB_Records.Size = New System.Drawing.Size(48, 16)
        Me.lblDB_Records.Text = "0"
        '
        'lblDB_Size
        '
        Me.lblDB_Size.Location = New System.Drawing.Point(80, 48)
        Me.lblDB_Size.Size = New System.Drawing.Size(48, 16)
        Me.lblDB_Size.Text = "0"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(24, 64)
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.Text = "Records"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(24, 48)
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.Text = "Size"
        '
        'txtDb_Current
        '
        Me.txtDb_Current.BackColor = System.Drawing.Color.White
        Me.txtDb_Current.Location = New System.Drawing.Point(8, 24)
        Me.txtDb_Current.ReadOnly = True
        Me.txtDb_Current.Size = New System.Drawing.Size(224, 20)
        Me.txtDb_Current.Text = ""
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Size = New System.Drawing.Size(168, 17)
        Me.Label3.Text = "Current Database"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 235)
        Me.PictureBox1.Size = New System.Drawing.Size(240, 44)
        '
        'frmDB
        '
        Me.Controls.Add(Me.pnlDB)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Selnorex Books"

    End Sub

End Class
