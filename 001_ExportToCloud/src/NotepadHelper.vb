Imports System.Runtime.InteropServices

''' <summary>
''' It has no access modifier, so the module is Friend and visible only inside this assembly.
''' </summary>
Module NotepadHelper
    ' http://www.vbforums.com/forumdisplay.php?35-Win-API
    ' Useful win32 pinvoke http://www.pinvoke.net 
    '
    ' web reference: https://technet.microsoft.com/en-us/library/bb490887.aspx
    '

    <DllImport("user32.dll")>
    Private Function SetWindowText(ByVal hWnd As IntPtr, ByVal text As String) As Integer
    End Function

    <DllImport("user32.dll")>
    Private Function FindWindowEx(ByVal hwndParent As IntPtr, ByVal hwndChildAfter As IntPtr, ByVal lpszClass As String, ByVal lpszWindow As String) As IntPtr
    End Function

    <DllImport("User32.dll")>
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal uMsg As Int32, ByVal wParam As Int32, ByVal lParam As String) As Int32
    End Function

    ' Show a simple message to the user using Notepad window
    Public Sub ShowMessage(Optional ByVal message As String = Nothing, Optional ByVal title As String = Nothing)

        'Open a new instance of Notepad
        Dim TnotePad As Process = Process.Start(New ProcessStartInfo("notepad.exe"))

        'Wait for Notepad's main window to be created and ready for input
        If TnotePad IsNot Nothing Then

            ' Blocks until Notepad's message loop is idle; before that, MainWindowHandle can still
            ' be zero.
            TnotePad.WaitForInputIdle()

            ' Modify the notepad window caption, handle is MainWindowHandle
            If Not String.IsNullOrEmpty(title) Then
                SetWindowText(TnotePad.MainWindowHandle, title)
            End If

            'Send the message to the main edit window
            If Not String.IsNullOrEmpty(message) Then
                ' Edit is the window class of Notepad's text area. If it is not found, TmpPtr is
                ' zero.
                Dim TmpPtr As IntPtr = FindWindowEx(TnotePad.MainWindowHandle, New IntPtr(0), "Edit", Nothing)
                ' &HC is WM_SETTEXT, which replaces the whole text of the edit control with
                ' message.
                SendMessage(TmpPtr, &HC, 0, message)
            End If
        End If

    End Sub

End Module
