Imports System.Runtime.InteropServices
Public Class Cursor
    ''' <summary>
    ''' The standard Windows hourglass cursor identifier.
    ''' </summary>
    Const IDC_WAIT As Integer = 32514

    ''' <summary>
    ''' A zero instance handle loads a predefined system cursor rather than one from the
    ''' application.
    ''' </summary>
    <DllImport("coredll.dll", EntryPoint:="LoadCursor", SetLastError:=True, _
       CharSet:=CharSet.Ansi, ExactSpelling:=True)> _
    Public Shared Function LoadCursor( _
        ByVal zeroValue As Integer, _
        ByVal cursorID As Integer _
    ) As Integer
    End Function

    <DllImport("coredll.dll", EntryPoint:="SetCursor", SetLastError:=True, _
       CharSet:=CharSet.Ansi, ExactSpelling:=True)> _
    Public Shared Function SetCursor( _
        ByVal cursorHandle As Integer _
    ) As Integer
    End Function

    ' Lacking a way to obtain and restore
    ' arbitrary mouse cursor shapes, the code    
    ' replaces any custom mouse cursor
    ' with the arrow mouse cursor.
    Public Shared Sub ShowWaitCursor(ByVal bShowCursor As Boolean)

        Dim intHandle As Integer = 0

        ' If requested, set handle to obtain  
        ' the hour glass cursor handle;
        ' otherwise, it remains 0 to request
        ' the arrow mouse cursor.
        If bShowCursor Then
            ' System cursors are shared, so the handle needs no release after each call.
            intHandle = LoadCursor(0, IDC_WAIT)
        End If

        ' Show the requested mouse cursor.
        SetCursor(intHandle)
    End Sub

End Class
