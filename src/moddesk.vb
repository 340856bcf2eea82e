Option Strict Off
Option Explicit On
''' <summary>
''' Desktop lock-down shared by the forms: shows or hides the Windows Start button and the desktop
''' icons through user32, and holds the user32 calls and values that frmLogin uses.
''' </summary>
Module moddesk
    Public strHex As String
    Public m_hDllKbdHook As Integer

    Private Const SW_HIDE As Integer = 0
    Private Const SW_SHOW As Integer = 5

    Public Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    Public Declare Function UnhookWindowsHookEx Lib "user32" (ByVal hHook As Integer) As Integer
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer
    Private Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal hWndParent As Integer, ByVal hWndChildAfter As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpszClass As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpszWindow As String) As Integer
    Private Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer

    Public Sub StartButton(ByVal blnVisible As Boolean)
        ShowWindow(FindWindowEx(FindWindow("Shell_TrayWnd", vbNullString), 0, "Button", vbNullString), IIf(blnVisible, SW_SHOW, SW_HIDE))
    End Sub

    Public Sub deskicon(ByVal blnVisible As Boolean)
        ShowWindow(FindWindow("Progman", vbNullString), IIf(blnVisible, SW_SHOW, SW_HIDE))
    End Sub
End Module
