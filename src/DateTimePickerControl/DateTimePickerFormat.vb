' Two date display formats, Long and Short, numbered 0 and 1.
Namespace DateTimePickerControl
Public Enum DateTimePickerFormat
    [Long] = 0
    [Short] = 1
End Enum
End Namespace
