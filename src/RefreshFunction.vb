' Declares a MSG structure whose fields follow the Win32 MSG record, in the same order, for
' interop.
Partial Module RefreshFunction
    Public Structure MSG
        Dim hwnd As IntPtr
        Dim message As Int32
        Dim wParam As IntPtr
        Dim IParam As IntPtr
        Dim time As Int32
        Dim point As Point
    End Structure
End Module
