' Closes every top-level window whose title contains a given text. close_pcb_windows passes each
' entry of close_window_name_list to close_window, which stores it in the shared window_name and
' starts EnumWindows. EnumWindows then calls EnumFunc once per top-level window, and EnumFunc
' reads window_name, so it must be set before enumeration starts.
Option Strict Off
Option Explicit On

Module mod_close_windows
	
	Public Const MAX_PATH As Short = 260
	Public Const WM_CLOSE As Short = &H10s
	
	Public Delegate Function EnumFuncDeleg(ByVal hwnd As Integer, ByVal lpData As Integer) As Integer

	Public Declare Function EnumWindows Lib "user32"  (ByVal lpEnumFunc As EnumFuncDeleg, ByVal lParam As Integer) As Integer
	Public Declare Function GetClassName Lib "user32"  Alias "GetClassNameA"(ByVal hwnd As Integer, ByVal lpClassName As String, ByVal nMaxCount As Integer) As Integer
	Public Declare Function GetWindowText Lib "user32"  Alias "GetWindowTextA"(ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
	Public window_name As String
	Public close_window_name_list As ArrayList = New ArrayList
    Public Function close_window(ByVal window As String) As Boolean
        Dim lpData As Integer
        On Error GoTo lbl
        window_name = window
        ' The callback runs once per window before this call returns; lpData holds 0 and EnumFunc
        ' ignores it.
        EnumWindows(AddressOf EnumFunc, lpData)
lbl:
    End Function

    Public Function EnumFunc(ByVal hwnd As Integer, ByVal lpData As Integer) As Integer
        Dim lClass, lText As Integer
        Dim sClass As String = Space(MAX_PATH)
        Dim sText As String = Space(MAX_PATH)
        ' Returning 1 keeps the enumeration going, so every matching window is closed, not just
        ' the first.
        EnumFunc = 1

        ' The API fills the space-padded buffer and returns the copied length, so Left trims the
        ' padding; on failure the length is 0 and the text becomes empty.
        lClass = GetClassName(hwnd, sClass, MAX_PATH)
        sClass = Left(sClass, lClass)
        lText = GetWindowText(hwnd, sText, MAX_PATH)
        sText = Left(sText, lText)
        ' This is a substring match, so a list entry closes every window whose title merely
        ' contains it.
        If InStr(sText, window_name) > 0 Then
            ' SendMessage waits until the target window has handled WM_CLOSE.
            SendMessage(hwnd, WM_CLOSE, 0, 0)
        End If

    End Function

    Public Sub close_pcb_windows()
        Dim i As Integer
        ' An empty list gives zero passes.
        For i = 0 To close_window_name_list.Count - 1
            close_window(CStr(close_window_name_list(i)))
        Next
    End Sub

End Module
