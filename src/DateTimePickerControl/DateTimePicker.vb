Namespace DateTimePickerControl
''' <summary>
''' The loan screen's date picker. The framework's own picker does the work.
''' </summary>
Public Class DateTimePicker
    Inherits System.Windows.Forms.DateTimePicker
End Class
End Namespace
