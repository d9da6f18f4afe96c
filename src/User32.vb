''' <summary>
''' Declares user32 DestroyIcon, used to free native icon handles.
''' </summary>
Public Class User32

    Public Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Integer

End Class
