' Opens a new Notepad window and fills it through Win32 calls. SetWindowText sets its title, and
' WM_SETTEXT (&HC) places the message in its Edit child. ShowMessage waits until the process is
' idle for input, because the main window handle is only usable after that.
Imports System.Runtime.InteropServices

Module NotepadHelper

    <DllImport("user32.dll", EntryPoint:="SetWindowText")>
    Private Function SetWindowText(ByVal hWnd As IntPtr, ByVal text As String) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="FindWindowEx")>
    Private Function FindWindowEx(ByVal hwndParent As IntPtr, ByVal hwndChildAfter As IntPtr, ByVal lpszClass As String, ByVal lpszWindow As String) As IntPtr
    End Function

    <DllImport("User32.dll", EntryPoint:="SendMessage")>
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal uMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer
    End Function

    ''' <summary>
    ''' A title or message that is Nothing or empty leaves that part of the window as Notepad opened
    ''' it.
    ''' </summary>
    Sub ShowMessage(Optional message As String = Nothing, Optional title As String = Nothing)
        ' Disposing p only releases the Process object; the Notepad window stays open.
        Using p As Process = Process.Start(New ProcessStartInfo("notepad.exe"))
        If p IsNot Nothing Then
            p.WaitForInputIdle() ' give process time to create main window
            If Not String.IsNullOrEmpty(title) Then
                SetWindowText(p.MainWindowHandle, title)
            End If
            If Not String.IsNullOrEmpty(message) Then
                ' Takes the first child window of class "Edit" under Notepad's main window.
                Dim c As IntPtr = FindWindowEx(p.MainWindowHandle, New IntPtr(0), "Edit", Nothing)
                SendMessage(c, &HC, 0, message)
            End If
        End If
        End Using

    End Sub

End Module
