' Shows grey placeholder text in an empty TextBox or ComboBox by sending EM_SETCUEBANNER to its
' edit window. A combo box's edit part is its child window of class Edit, found with FindWindowEx.
' Other control types are left unchanged.
Option Explicit On

Imports System.Runtime.InteropServices

Module CueBannerText
    Private Const EM_SETCUEBANNER As Integer = &H1501

    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Private Function SendMessage(hWnd As IntPtr,
           msg As Integer, wParam As Integer,
           <MarshalAs(UnmanagedType.LPWStr)> lParam As String) _
        As Integer
    End Function

    Private Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (hWnd1 As IntPtr, hWnd2 As IntPtr,
           ByVal lpsz1 As String, ByVal lpsz2 As String) As IntPtr

    Public Sub SetCueText(cntrl As Control, text As String)
        If TypeOf cntrl Is ComboBox Then
            Dim handle As IntPtr = cntrl.Handle
            Dim child As IntPtr =
                    FindWindowEx(handle, IntPtr.Zero, "Edit", Nothing)
            ' A combo box without an Edit child, such as a drop-down list, gets nothing.
            If child <> IntPtr.Zero Then
                SendMessage(child, EM_SETCUEBANNER, 0, text)
            End If
        ElseIf TypeOf cntrl Is TextBox Then
            SendMessage(cntrl.Handle, EM_SETCUEBANNER, 0, text)
        End If
    End Sub
End Module
