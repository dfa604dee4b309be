Imports System.Data.SqlServerCe
Imports Microsoft.WindowsCE.Forms
Imports renrevik.GapiDll
Imports renrevik.Classes.Utility
Imports renrevik.Classes.UserSettings

Partial Public Class frmMain
  Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

  ''' <summary>
  ''' Entry point of the application. It is Shared so it can run before any form instance exists.
  ''' </summary>
  Public Shared Sub Main()

    ' Only one frmMain is created here, and it becomes the application's main form.
    Dim frmGeneric As New frmMain
    ' Application.Run shows the form and pumps its messages, blocking until this form closes.
    ' Closing the form ends the message loop and with it the application, so anything placed after
    ' this line runs only at shutdown.
    System.Windows.Forms.Application.Run(frmGeneric)

  End Sub 'Main

  ''' <summary>
  ''' WithEvents lets handlers attach to these controls through Handles clauses. Assigning a
  ''' different object to one of these fields at run time detaches those handlers from the old
  ''' object and attaches them to the new one.
  ''' </summary>
  Friend WithEvents cboSearch_Type1 As System.Windows.Forms.ComboBox
  ''' <summary>
  ''' Each WithEvents field starts as Nothing. A Handles clause that names it is wired only once an
  ''' object is assigned, and reading a member of it before then throws a NullReferenceException.
  ''' </summary>
  Friend WithEvents txtSearch_Text1 As System.Windows.Forms.TextBox
  ''' <summary>
  ''' A Panel is a container. Setting its Visible to False hides every control inside it, and each
  ''' child's Location is measured from the panel's top-left corner, not the form's.
  ''' </summary>
  Friend WithEvents pnlAbout As System.Windows.Forms.Panel
  Friend WithEvents Label20 As System.Windows.Forms.Label
  ''' <summary>
  ''' The fields ending in 2 have the same types as those ending in 1, and so do those ending in 3.
  ''' They are separate fields, not an array, so code that treats all sets alike must name each
  ''' field.
  ''' </summary>
  Friend WithEvents cboSearch_Fields2 As System.Windows.Forms.ComboBox
  ''' <summary>
  ''' A PictureBox only shows the Image object assigned to it and keeps a reference to it. An Image
  ''' that is still displayed should not be disposed.
  ''' </summary>
  Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
  Friend WithEvents cboSearch_Type2 As System.Windows.Forms.ComboBox
  Friend WithEvents txtSearch_Text2 As System.Windows.Forms.TextBox
  Friend WithEvents Label19 As System.Windows.Forms.Label
  Friend WithEvents cboSearch_Fields3 As System.Windows.Forms.ComboBox
  Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
  Friend WithEvents cboSearch_Type3 As System.Windows.Forms.ComboBox
  Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
  Friend WithEvents lblAbout As System.Windows.Forms.Label
  ''' <summary>
  ''' A Button raises Click when it is tapped. Setting Enabled to False stops that event without
  ''' detaching its handlers.
  ''' </summary>
  Friend WithEvents btnDetails_Browse As System.Windows.Forms.Button
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents txtSearch_Text3 As System.Windows.Forms.TextBox
  Friend WithEvents btnEnquire_Type As System.Windows.Forms.Button
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents btnSearch_Search As System.Windows.Forms.Button
  Friend WithEvents btn_Registration As System.Windows.Forms.Button
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents btnInput_Delete As System.Windows.Forms.Button
  Friend WithEvents btnEnquire_Refresh As System.Windows.Forms.Button
  Friend WithEvents btnEnquire_Export As System.Windows.Forms.Button
  Friend WithEvents lblSearch_Found As System.Windows.Forms.Label
  ''' <summary>
  ''' A ComboBox reports SelectedIndex as -1 when nothing is chosen. SelectedIndexChanged also fires
  ''' when code sets the index, so handlers of that event run during programmatic changes too.
  ''' </summary>
  Friend WithEvents cboDetails_Rate As System.Windows.Forms.ComboBox
  Friend WithEvents btnSearch_Cancel As System.Windows.Forms.Button
  Friend WithEvents btnInput_Insert As System.Windows.Forms.Button
  Friend WithEvents Label16 As System.Windows.Forms.Label
  Friend WithEvents btnDetails_Clear As System.Windows.Forms.Button
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents btnInput_Edit As System.Windows.Forms.Button
  Friend WithEvents btnView_Export As System.Windows.Forms.Button
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents btnInput_Update As System.Windows.Forms.Button
  Friend WithEvents btnInput_Duplicate As System.Windows.Forms.Button
  ''' <summary>
  ''' InputPanel is the Windows CE on-screen keyboard. While it is shown it covers the lower part of
  ''' the screen, so controls placed there can be hidden behind it.
  ''' </summary>
  Friend WithEvents impMenu As Microsoft.WindowsCE.Forms.InputPanel
  Friend WithEvents btnMaint_Delete As System.Windows.Forms.Button
  ''' <summary>
  ''' Changing this combo's selection raises the same SelectedIndexChanged event as a user pick.
  ''' Code that fills or resets it can trigger any attached handler.
  ''' </summary>
  Friend WithEvents cboSearch_Order As System.Windows.Forms.ComboBox
  Friend WithEvents pnlLoan As System.Windows.Forms.Panel
  Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
  Friend WithEvents lblLoan_Overdue As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents btnInput_Cancel As System.Windows.Forms.Button
  Friend WithEvents btnLoan_End As System.Windows.Forms.Button
  Friend WithEvents btnLoan_Next As System.Windows.Forms.Button
  Friend WithEvents btnLoan_prior As System.Windows.Forms.Button
  Friend WithEvents btnLoan_Start As System.Windows.Forms.Button
  ''' <summary>
  ''' TextChanged on a TextBox fires whenever Text is assigned, including from code. Loading values
  ''' into these loan boxes runs any TextChanged handler once per box.
  ''' </summary>
  Friend WithEvents txtLoan_ToWhom As System.Windows.Forms.TextBox
  Friend WithEvents txtLoan_RecordId As System.Windows.Forms.TextBox
  Friend WithEvents txtLoan_Status As System.Windows.Forms.TextBox
  Friend WithEvents txtLoan_Owner As System.Windows.Forms.TextBox
  Friend WithEvents txtLoan_Title As System.Windows.Forms.TextBox
  Friend WithEvents btnLoan_Cancel As System.Windows.Forms.Button
  Friend WithEvents btnLoan_Returned As System.Windows.Forms.Button
  ''' <summary>
  ''' A Handles clause must spell this field exactly as it is declared. Renaming the field means
  ''' updating every clause and reference that uses it.
  ''' </summary>
  Friend WithEvents bntLoan_Out As System.Windows.Forms.Button
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents btnView_Start As System.Windows.Forms.Button
  Friend WithEvents Label21 As System.Windows.Forms.Label
  Friend WithEvents Label22 As System.Windows.Forms.Label
  Friend WithEvents Label25 As System.Windows.Forms.Label
  Friend WithEvents Label33 As System.Windows.Forms.Label
  Friend WithEvents lblDateOut As System.Windows.Forms.Label
  Friend WithEvents lblDateIn As System.Windows.Forms.Label
  Friend WithEvents pnlGrid As System.Windows.Forms.Panel
  Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
  Friend WithEvents lblLoan_SearchType As System.Windows.Forms.Label
  Friend WithEvents lblLoan_Found As System.Windows.Forms.Label
  Friend WithEvents Label29 As System.Windows.Forms.Label
  Friend WithEvents cboLoan_Sort As System.Windows.Forms.ComboBox
  Friend WithEvents btnView_prior As System.Windows.Forms.Button
  Friend WithEvents bntGrid_Export As System.Windows.Forms.Button
  Friend WithEvents bntGrid_Orverdue As System.Windows.Forms.Button
  Friend WithEvents bntGrid_Loaned As System.Windows.Forms.Button
  ''' <summary>
  ''' A DataGrid shows the list given to its DataSource. The row it marks as current follows the
  ''' CurrencyManager that the form's BindingContext returns for that same source.
  ''' </summary>
  Friend WithEvents dgdLoan As System.Windows.Forms.DataGrid
  Friend WithEvents Label30 As System.Windows.Forms.Label
  ''' <summary>
  ''' A ToolBarButton raises no event of its own. The owning ToolBar raises ButtonClick, and its
  ''' event arguments carry the button that was pressed, so a handler compares that value with
  ''' fields like these.
  ''' </summary>
  Friend WithEvents tbbLoanPost As System.Windows.Forms.ToolBarButton
  Friend WithEvents tbbLoanGrid As System.Windows.Forms.ToolBarButton
  ''' <summary>
  ''' tbbNext2 and tbbNext are distinct objects. A ButtonClick handler has to test for each one
  ''' separately.
  ''' </summary>
  Friend WithEvents tbbNext2 As System.Windows.Forms.ToolBarButton
  Friend WithEvents tbbNext As System.Windows.Forms.ToolBarButton
  ''' <summary>
  ''' A ContextMenu appears only when it is assigned to a control's ContextMenu property. On Windows
  ''' CE, tap-and-hold on that control opens it, and its Popup event fires first, where items can be
  ''' enabled or disabled.
  ''' </summary>
  Friend WithEvents cmuMain As System.Windows.Forms.ContextMenu
  ''' <summary>
  ''' Each MenuItem raises Click when chosen. A MenuItem whose Enabled is False raises nothing.
  ''' </summary>
  Friend WithEvents mitPop_Loan As System.Windows.Forms.MenuItem
  Friend WithEvents mitPop_Export As System.Windows.Forms.MenuItem
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents btnView_Next As System.Windows.Forms.Button
  Friend WithEvents mitpop_Duplicate As System.Windows.Forms.MenuItem
  Friend WithEvents mitPop_Delete As System.Windows.Forms.MenuItem
  Friend WithEvents mitPop_Edit As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
  Friend WithEvents mitReport As System.Windows.Forms.MenuItem
  Friend WithEvents mitLoan_Postings As System.Windows.Forms.MenuItem
  Friend WithEvents mitLoan_Enquire As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' This is another ToolBarButton, so it is reached through the toolbar's ButtonClick event like
  ''' the others.
  ''' </summary>
  Friend WithEvents tbbreport As System.Windows.Forms.ToolBarButton
  ''' <summary>
  ''' This first field combo is declared apart from its Type1 and Text1 partners. Only the names
  ''' link the three fields, not their order.
  ''' </summary>
  Friend WithEvents cboSearch_Fields1 As System.Windows.Forms.ComboBox
  Friend WithEvents btnView_End As System.Windows.Forms.Button
  Friend WithEvents Label18 As System.Windows.Forms.Label
  ''' <summary>
  ''' A MainMenu is shown only after it is assigned to the form's Menu property. Its top-level
  ''' MenuItems, with their nested items, form the menu bar.
  ''' </summary>
  Friend WithEvents mmuMain As System.Windows.Forms.MainMenu
  ''' <summary>
  ''' This grid binds independently of dgdLoan. Each DataSource gets its own CurrencyManager from
  ''' the BindingContext, so their current rows move separately.
  ''' </summary>
  Friend WithEvents dgdEnquire As System.Windows.Forms.DataGrid
  Friend WithEvents mitFile As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' A ListBox, like a ComboBox, uses -1 in SelectedIndex to mean no selection. Code that reads the
  ''' chosen item has to check for that case first.
  ''' </summary>
  Friend WithEvents cboMaint As System.Windows.Forms.ComboBox
  Friend WithEvents mitExit As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' These two pickers come from the renrevik.DateTimePickerControl namespace, not
  ''' System.Windows.Forms. Unlike the Friend controls they are Private, so only this class can
  ''' reach them.
  ''' </summary>
  Private WithEvents dtpDateIn As renrevik.DateTimePickerControl.DateTimePicker
  ''' <summary>
  ''' Events on this picker come from the DateTimePicker class in renrevik.DateTimePickerControl.
  ''' Handler signatures must match that class's event declarations.
  ''' </summary>
  Private WithEvents dtpDateOut As renrevik.DateTimePickerControl.DateTimePicker
  Friend WithEvents mitImport As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' A ToolBar draws each button's picture from its own ImageList, using that button's ImageIndex.
  ''' An index past the end of the list shows no image.
  ''' </summary>
  Friend WithEvents tbrMain As System.Windows.Forms.ToolBar
  Friend WithEvents tbbSearch As System.Windows.Forms.ToolBarButton
  Friend WithEvents tbbView As System.Windows.Forms.ToolBarButton
  Friend WithEvents mitAction As System.Windows.Forms.MenuItem
  Friend WithEvents mitSearch As System.Windows.Forms.MenuItem
  Friend WithEvents mitView As System.Windows.Forms.MenuItem
  Friend WithEvents txtDetails_Remarks As System.Windows.Forms.TextBox
  Friend WithEvents mitEnquire As System.Windows.Forms.MenuItem
  Friend WithEvents mitAbout As System.Windows.Forms.MenuItem
  Friend WithEvents txtDetails_Search As System.Windows.Forms.TextBox
  Friend WithEvents pnlView As System.Windows.Forms.Panel
  ''' <summary>
  ''' A TextBox Text property is always a string. A cost or value typed here must be parsed, and the
  ''' parse throws FormatException when the text is not a number in the current culture.
  ''' </summary>
  Friend WithEvents txtDetails_Cost As System.Windows.Forms.TextBox
  Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
  Friend WithEvents tbbEnquire As System.Windows.Forms.ToolBarButton
  Friend WithEvents Label32 As System.Windows.Forms.Label
  Friend WithEvents Label31 As System.Windows.Forms.Label
  Friend WithEvents Label17 As System.Windows.Forms.Label
  Friend WithEvents tbbMaint As System.Windows.Forms.ToolBarButton
  Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
  Friend WithEvents mitMaint As System.Windows.Forms.MenuItem
  Friend WithEvents btnMaint_Cancel As System.Windows.Forms.Button
  Friend WithEvents btnMaint_Update As System.Windows.Forms.Button
  Friend WithEvents btnMaint_Edit As System.Windows.Forms.Button
  Friend WithEvents btnMaint_Insert As System.Windows.Forms.Button
  Friend WithEvents txtMaint As System.Windows.Forms.TextBox
  Friend WithEvents lbxMaint As System.Windows.Forms.ListBox
  Friend WithEvents pnlMaintenance As System.Windows.Forms.Panel
  ''' <summary>
  ''' This picture box sits beside pnlDetails_image. It shows only the Image set on it, the same way
  ''' the other PictureBox fields do.
  ''' </summary>
  Friend WithEvents pbxDetails_Image As System.Windows.Forms.PictureBox
  Friend WithEvents Label28 As System.Windows.Forms.Label
  Friend WithEvents Label27 As System.Windows.Forms.Label
  Friend WithEvents Label26 As System.Windows.Forms.Label
  Friend WithEvents Label24 As System.Windows.Forms.Label
  Friend WithEvents Label23 As System.Windows.Forms.Label
  Friend WithEvents mitLoan As System.Windows.Forms.MenuItem
  Friend WithEvents Label15 As System.Windows.Forms.Label
  Friend WithEvents txtDetails_Pages As System.Windows.Forms.TextBox
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents txtDetails_Location As System.Windows.Forms.TextBox
  Friend WithEvents cboDetails_Category As System.Windows.Forms.ComboBox
  Friend WithEvents txtDetails_Value As System.Windows.Forms.TextBox
  Friend WithEvents Label13 As System.Windows.Forms.Label
  Friend WithEvents txtDetails_Edition As System.Windows.Forms.TextBox
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents txtDetails_Volume As System.Windows.Forms.TextBox
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents txtDetails_Issue As System.Windows.Forms.TextBox
  Friend WithEvents txtDetails_Path As System.Windows.Forms.TextBox
  Friend WithEvents txtDetails_Published As System.Windows.Forms.TextBox
  Friend WithEvents txtDetails_Title As System.Windows.Forms.TextBox
  Friend WithEvents txtDetails_ISBN As System.Windows.Forms.TextBox
  Friend WithEvents pnlDetails_image As System.Windows.Forms.Panel
  Friend WithEvents cboDetails_Type As System.Windows.Forms.ComboBox
  Friend WithEvents pnlDetails_Other As System.Windows.Forms.Panel
  Friend WithEvents txtDetails_Publisher As System.Windows.Forms.TextBox
  Friend WithEvents pnlDetails_Main As System.Windows.Forms.Panel
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents txtDetails_Author As System.Windows.Forms.TextBox
  ''' <summary>
  ''' A TabPage shows its controls only while it is the selected page of its TabControl. The other
  ''' pages' controls still exist and keep their values.
  ''' </summary>
  Friend WithEvents tpgImage As System.Windows.Forms.TabPage
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents tpgOther As System.Windows.Forms.TabPage
  ''' <summary>
  ''' An ImageList resizes every image to its ImageSize. Controls refer to its images by position,
  ''' so inserting or removing one shifts every later index.
  ''' </summary>
  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
  Friend WithEvents tpgMain As System.Windows.Forms.TabPage
  ''' <summary>
  ''' SelectedIndex of a TabControl counts pages in the order of its TabPages collection. Changing
  ''' that order changes which page a given index selects.
  ''' </summary>
  Friend WithEvents tclDetails As System.Windows.Forms.TabControl
  Friend WithEvents cboEnquire_Type As System.Windows.Forms.ComboBox
  Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
  ''' <summary>
  ''' mitDB is a MenuItem like the rest. It reacts only through its own Click event or through the
  ''' Popup event of its parent item.
  ''' </summary>
  Friend WithEvents mitDB As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
  Friend WithEvents mitPost As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
  Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
  Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
  Friend WithEvents tbbPost As System.Windows.Forms.ToolBarButton
  ''' <summary>
  ''' When panels overlap, the one highest in the parent's z-order is drawn on top. BringToFront and
  ''' SendToBack change that order, and Visible hides a panel outright.
  ''' </summary>
  Friend WithEvents pnlPost As System.Windows.Forms.Panel
  Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
  ''' <summary>
  ''' pnlEnquire is the last control field. The two CurrencyManager fields follow it, and they hold
  ''' binding positions rather than controls.
  ''' </summary>
  Friend WithEvents pnlEnquire As System.Windows.Forms.Panel

  ''' <summary>
  ''' A CurrencyManager tracks the current position within one bound list. Moving its Position
  ''' updates every control bound to that same source and raises PositionChanged. It is kept as a
  ''' field so the position lasts between handler calls.
  ''' </summary>
  Dim myCurrencyManager As CurrencyManager
  ''' <summary>
  ''' This second manager keeps its own position, so moving through one bound list does not move the
  ''' other.
  ''' </summary>
  Dim myLoanCurrency As CurrencyManager

#End Region



End Class
