Imports System.Runtime.InteropServices

''' <summary>
''' Holds native user32 declarations.
''' </summary>
Public Class Win32APIHelper
    Public Const MOUSEEVENTF_LEFTDOWN As Integer = &H2

    ''' <summary>
    ''' The empty body is never run, because DllImport routes calls to the native function.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Ansi, EntryPoint:="mouse_event", ExactSpelling:=True, SetLastError:=True)>
    Public Shared Sub mouse_event(dwFlags As Integer, dx As Integer, dy As Integer, cButtons As Integer, dwExtraInfo As Integer)
        'Do not use, will disable SendInput
    End Sub

End Class
