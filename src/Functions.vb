''' <summary>
''' Provides shared helpers: fGetPiece returns one delimiter-separated piece of a string by its
''' 1-based position, and pGetCurrentFolder fills the global folders that the settings code builds
''' its file paths from, so it has to run before those files are touched.
''' </summary>
Module functions
    Public Function fGetPiece(ByVal CopyString As String, _
        ByVal Position As Int16, ByVal Delimeter As String) As String
        Dim NewPosition, BeginStripPos As Int16
        Dim StringLength, DelimeterLength As Int16
        Dim sCopyString As String
        Dim iString As Integer
        NewPosition = 1
        StringLength = CopyString.Length()
        DelimeterLength = Delimeter.Length()
        sCopyString = CopyString
        BeginStripPos = 1

        If Position = 1 Then
            fGetPiece = Left(sCopyString, _
                InStr(sCopyString, Delimeter) - 1)
        Else
            ' Each pass finds the next delimiter from BeginStripPos, and the last pass finds the
            ' one that ends the wanted piece. For "a,b,c" at position 2, pass 1 finds the comma at
            ' 2 and sets NewPosition to 3; pass 2 moves BeginStripPos to 3 and finds the comma at
            ' 4, so the result is "b". Position 3 fails because no delimiter follows "c", so InStr
            ' returns 0 and the function exits returning Nothing.
            For iString = 1 To Position
                If NewPosition = 1 Then
                    NewPosition = InStr(BeginStripPos, _
                        CopyString, Delimeter)
                    If NewPosition = 0 Then Exit Function
                    NewPosition = NewPosition + DelimeterLength
                Else
                    BeginStripPos = NewPosition
                    NewPosition = InStr(BeginStripPos, _
                        CopyString, Delimeter)
                    If NewPosition = 0 Then Exit Function
                    NewPosition = NewPosition + DelimeterLength
                End If
            Next iString
            ' BeginStripPos is where the wanted piece starts, just past its leading delimiter.
            sCopyString = CopyString.Substring(BeginStripPos - 1)
            fGetPiece = Left(sCopyString, _
                InStr(sCopyString, Delimeter) - 1)
        End If
        Return fGetPiece
    End Function

    ''' <summary>
    ''' Sets gvApplicationPath to the program's folder, with a trailing separator. The database folder
    ''' starts there until settings.xml names another.
    ''' </summary>
    Public Sub pGetCurrentFolder()
        gvApplicationPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & _
            System.IO.Path.DirectorySeparatorChar
        gvCurrentFolder = gvApplicationPath
    End Sub

End Module
