' Starts Notepad, waits until it can take input, finds its Edit child window and sends it the
' given text with WM_SETTEXT. If the window lookup or the send fails, it shows a message box with
' the Win32 error text.
Option Strict On
Option Explicit On 
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Public Class DtHelpers

    Public Sub New()
    End Sub

    Private Const WM_SETTEXT As Integer = &HC
    Private Declare Auto Function FindWindowEx Lib "user32" (ByVal hwndParent As IntPtr, ByVal hwndChild As IntPtr, ByVal lpszClass As String, ByVal lpszWindow As String) As IntPtr
    Private Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As String) As Boolean
    Public Shared Sub OpenNotepadWithText(ByVal text As String)
        ' Empty text returns before any process is started.
        If text.Length = 0 Then
            Return
        End If
        Dim NotePad As New Process
        With NotePad
            .StartInfo.FileName = "notepad.exe"
        End With
        NotePad.Start()
        ' Waiting for input idle gives Notepad time to create its main window, so MainWindowHandle
        ' is set before the child lookup.
        NotePad.WaitForInputIdle()
        Dim hWndParent As IntPtr = NotePad.MainWindowHandle
        Dim hWndChild As IntPtr = FindWindowEx(hWndParent, IntPtr.Zero, "Edit", Nothing)
        If Not hWndChild.Equals(IntPtr.Zero) Then
            If Not SendMessage(hWndChild, WM_SETTEXT, IntPtr.Zero, text) Then
                ShowErrorMessage(Marshal.GetLastWin32Error)
            End If
        Else
            ShowErrorMessage(Marshal.GetLastWin32Error)
        End If
        ' Close frees the Process component only; the Notepad window stays open with the text in
        ' it.
        NotePad.Close()
    End Sub
    Private Shared Sub ShowErrorMessage(ByVal errorCode As Integer)
        Dim Win32Exception As Win32Exception = New Win32Exception(errorCode)
        MessageBox.Show(String.Format("FindWindowEx Failed: {0} - {1}", Win32Exception.NativeErrorCode, Win32Exception.Message))
    End Sub

End Class
