Module functions

    ''' <summary>
    ''' Returns the Piece-th field, counting from 1, of FullString split on FindString. For
    ''' fGetPiece("a,b,c", 2, ",") the first pass ends at 2 and the second at 4, returning "b".
    ''' </summary>
    Public Function fGetPiece(ByVal FullString As String, ByVal Piece As Short, ByVal FindString As String) As String

        Dim MyReturn As String = ""       ' any piece of the string.
        Dim ThisPiece As String
        Dim Counter As Integer = 0
        Dim FirstPos As Integer = 1
        Dim ThisPos As Integer

        Do
            ThisPos = InStr(Mid(FullString, FirstPos, Len(FullString)), _
                FindString) + FirstPos - 1    ' If the string is not found, 0 is returned.
            ThisPiece = Mid(FullString, FirstPos, ThisPos - FirstPos)
            Counter = Counter + 1
            MyReturn = ThisPiece
            FirstPos = ThisPos + 1
        Loop Until ThisPos = 0 Or Counter = Piece

        fGetPiece = MyReturn

    End Function

End Module
