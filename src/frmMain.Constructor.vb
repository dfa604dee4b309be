Imports System.Data.SqlServerCe
Imports renrevik.DateTimePickerControl

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The picker runs after InitializeComponent so the label already has the designer
        ' position, size and parent it copies. The picker then takes the label's place, so moving
        ' the label in the designer moves the picker.
        dtpDateIn = New DateTimePickerControl.DateTimePicker
        dtpDateIn.Location = lblDateIn.Location
        dtpDateIn.Size = lblDateIn.Size
        ' The picker is added before the label is removed because the parent is read through
        ' lblDateIn.Parent. Once the label is removed, its Parent is Nothing and the Add would
        ' fail.
        lblDateIn.Parent.Controls.Add(dtpDateIn)
        lblDateIn.Parent.Controls.Remove(lblDateIn)

        ' This makes the same swap for lblDateOut, and the Add must still come before the Remove.
        ' After the swap neither label is on the form, so setting their properties no longer shows
        ' anything.
        dtpDateOut = New DateTimePickerControl.DateTimePicker
        dtpDateOut.Location = lblDateOut.Location
        dtpDateOut.Size = lblDateOut.Size
        lblDateOut.Parent.Controls.Add(dtpDateOut)
        lblDateOut.Parent.Controls.Remove(lblDateOut)
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose disposes the controls still on the form, which now includes both
        ' pickers. The two removed labels are not on the form.
        MyBase.Dispose(disposing)
    End Sub

End Class
