' Declares the coredll PlaySound function with combinable flags, and Sound.Play calls it with
' SND_FILENAME only; with no SND_ASYNC bit the call plays synchronously and returns when the sound
' ends.
Imports System.Runtime.InteropServices
Public Class Helpers

    ''' <summary>
    ''' Flags lets the values combine with Or; SND_SYNC is 0, so it adds nothing.
    ''' </summary>
    <Flags()> _
    Public Enum PlaySoundFlags As Int32
        SND_SYNC = &H0
        SND_ASYNC = &H1
        SND_NODEFAULT = &H2
        SND_MEMORY = &H4
        SND_LOOP = &H8
        SND_NOSTOP = &H10
        SND_NOWAIT = &H2000
        SND_ALIAS = &H10000
        SND_ALIAS_ID = &H110000
        SND_FILENAME = &H20000
        SND_RESOURCE = &H40004
    End Enum


    <DllImport("coredll.dll", EntryPoint:="PlaySound", SetLastError:=True, _
       CharSet:=CharSet.Unicode, ExactSpelling:=True)> _
   Public Shared Function PlaySound(ByVal szSound As String, _
      ByVal hMod As IntPtr, ByVal flags As PlaySoundFlags) As Int32
    End Function

End Class

Public Class Sound
    Inherits Helpers

    Public Sub Play(ByVal strFileName As String)
        PlaySound(strFileName, IntPtr.Zero, PlaySoundFlags.SND_FILENAME)
    End Sub

End Class
