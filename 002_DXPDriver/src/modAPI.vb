' Collects Win32 window-message constants and user32 imports so that callers can send edit-control
' messages through SendMessage, such as the modify flag, undo state and undo or redo names, and
' can pause window repainting. SendMessage takes a HandleRef, which keeps the handle's managed
' owner alive for the whole call.
Option Explicit On 
Option Strict On

Imports System.Runtime.InteropServices

Module modAPI
    Public Const WM_SETREDRAW As Integer = &HB
    Public Const WM_USER As Integer = &H400I
    Public Const EM_GETMODIFY As Integer = &HB8
    Public Const EM_SETMODIFY As Integer = &HB9
    Public Const EM_CANUNDO As Integer = &HC6
    ''' <summary>
    ''' WM_USER is &amp;H400 (1024), so this is 1110 and EM_GETREDONAME is 1111.
    ''' </summary>
    Public Const EM_GETUNDONAME As Integer = WM_USER + 86
    Public Const EM_GETREDONAME As Integer = WM_USER + 87

    ' ::                        ::
    ' :: User-Defined Constants  ::
    ' ..........................::
    ' Name Identifiers for GETUNDONAME
    Public Enum UNDONAMEID
        UID_UNKNOWN = 0
        UID_TYPING = 1
        UID_DELETE = 2
        UID_DRAGDROP = 3
        UID_CUT = 4
        UID_PASTE = 5
    End Enum


    ' ::                        ::
    ' :: API Calls              ::
    ' ..........................::
    Public Declare Auto Function SendMessage Lib "user32.dll" _
           Alias "SendMessage" (ByVal hWnd As HandleRef, _
           ByVal Msg As UInt32, ByVal wParam As IntPtr, _
           ByVal lParam As IntPtr) As IntPtr

    ''' <summary>
    ''' Passing IntPtr.Zero releases the lock, and Windows lets only one window be locked at a time.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="LockWindowUpdate")> _
    Public Function LockWindowUpdate(ByVal hWndLock As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns the window's thread id and writes its process id into the ByRef argument.
    ''' </summary>
    Public Declare Function GetWindowThreadProcessId Lib "user32.dll" _
          (ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer

End Module
