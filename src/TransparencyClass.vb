' Draws a 32-bit ARGB bitmap as the whole surface of the MainForm window through the Win32
' layered-window API, combining the bitmap's per-pixel alpha with one constant opacity. SetBitmap
' converts the bitmap to a GDI bitmap, selects it into a memory device context compatible with the
' screen, and passes that context to UpdateLayeredWindow at the form's current position. The
' Finally block releases every handle whether or not the update succeeds. The nested Win32 class
' holds the structure layouts, flag constants and P/Invoke declarations these calls use.
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

Public Class TransparencyClass
    Public Sub SetBitmap(ByVal bitmap As Bitmap, ByVal opacity As Byte)
        ' Only 32bpp ARGB bitmaps are accepted, because the per-pixel blend below reads an alpha
        ' channel from every pixel.
        If (bitmap.PixelFormat <> PixelFormat.Format32bppArgb) Then Throw New ApplicationException("The bitmap must be 32ppp with alpha-channel.")

        Dim screenDC As IntPtr = Win32.GetDC(IntPtr.Zero)
        Dim memDc As IntPtr = Win32.CreateCompatibleDC(screenDC)
        Dim hOldBitmap As IntPtr = IntPtr.Zero
        Dim hBitmap As IntPtr = IntPtr.Zero

        Try
            hBitmap = bitmap.GetHbitmap(Color.FromArgb(0))
            hOldBitmap = Win32.SelectObject(memDc, hBitmap)

            Dim size As New Win32.Size(bitmap.Width, bitmap.Height)
            Dim pointSource As New Win32.Point(0, 0)
            ' The position and size passed below move and resize the window to the form's current
            ' top-left corner and the bitmap's dimensions.
            Dim topPos As New Win32.Point(MainForm.Left, MainForm.Top)

            Dim blend As New Win32.BLENDFUNCTION
            blend.BlendOp = Win32.AC_SRC_OVER
            blend.BlendFlags = 0
            ' opacity scales every pixel's alpha: 255 keeps the bitmap's own alpha, and 0 makes
            ' the window invisible.
            blend.SourceConstantAlpha = opacity
            blend.AlphaFormat = Win32.AC_SRC_ALPHA

            ' crKey 0 is ignored because only ULW_ALPHA is passed, so blending comes solely from
            ' the blend function.
            Win32.UpdateLayeredWindow(MainForm.Handle, screenDC, topPos, size, memDc, pointSource, 0, blend, Win32.ULW_ALPHA)
        Finally
            Win32.ReleaseDC(IntPtr.Zero, screenDC)
            If (Not (hBitmap = IntPtr.Zero)) Then
                ' The original bitmap is selected back into the memory context first, because a
                ' GDI bitmap that is still selected into a DC cannot be deleted.
                Win32.SelectObject(memDc, hOldBitmap)
                Win32.DeleteObject(hBitmap)
            End If
            Win32.DeleteDC(memDc)
        End Try
    End Sub

    Class Win32
        Enum Bool
            [False] = 0
            [True] = 1
        End Enum

        ''' <summary>
        ''' Pack 1 with two Integer fields gives the same 8-byte layout as the native point, which
        ''' is passed by reference as a pointer.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, Pack:=1)> _
        Structure Point
            Dim x As Integer
            Dim y As Integer

            Sub New(ByVal x As Integer, ByVal y As Integer)
                Me.x = x
                Me.y = y
            End Sub
        End Structure

        <StructLayout(LayoutKind.Sequential, Pack:=1)> _
        Structure Size
            Dim cx As Integer
            Dim cy As Integer

            Sub New(ByVal cx As Integer, ByVal cy As Integer)
                Me.cx = cx
                Me.cy = cy
            End Sub
        End Structure

        Public Const ULW_COLORKEY As Integer = &H1
        Public Const ULW_ALPHA As Integer = &H2
        Public Const ULW_OPAQUE As Integer = &H4

        Public Const AC_SRC_OVER As Byte = &H0
        Public Const AC_SRC_ALPHA As Byte = &H1

        ''' <summary>
        ''' Fields run Blue, Green, Red, Alpha to match the in-memory byte order of a 32bpp ARGB
        ''' pixel on little-endian hardware.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)> _
        Structure ARGB
            Public Blue As Byte
            Public Green As Byte
            Public Red As Byte
            Public Alpha As Byte
        End Structure

        ''' <summary>
        ''' Four single bytes matching the native blend structure, passed by reference to
        ''' UpdateLayeredWindow.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, Pack:=1)> _
        Structure BLENDFUNCTION
            Public BlendOp As Byte
            Public BlendFlags As Byte
            Public SourceConstantAlpha As Byte
            Public AlphaFormat As Byte
        End Structure

        <DllImport("user32.dll", EntryPoint:="UpdateLayeredWindow")> _
        Public Shared Function UpdateLayeredWindow(ByVal hwnd As IntPtr, ByVal hdcDst As IntPtr, ByRef pptDst As Point, ByRef psize As Size, ByVal hdcSrc As IntPtr, ByRef pprSrc As Point, ByVal crKey As Integer, ByRef pblend As BLENDFUNCTION, ByVal dwFlags As Integer) As Bool
        End Function

        <DllImport("user32.dll", EntryPoint:="GetDC")> _
        Public Shared Function GetDC(ByVal hWnd As IntPtr) As IntPtr
        End Function

        <DllImport("user32.dll", EntryPoint:="ReleaseDC")> _
        Public Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
        End Function

        <DllImport("gdi32.dll", EntryPoint:="CreateCompatibleDC")> _
        Public Shared Function CreateCompatibleDC(ByVal hDC As IntPtr) As IntPtr
        End Function

        <DllImport("gdi32.dll", EntryPoint:="DeleteDC")> _
        Public Shared Function DeleteDC(ByVal hdc As IntPtr) As Bool
        End Function

        <DllImport("gdi32.dll", EntryPoint:="SelectObject")> _
        Public Shared Function SelectObject(ByVal hDC As IntPtr,
                                            ByVal hObject As IntPtr) As IntPtr
        End Function

        <DllImport("gdi32.dll", EntryPoint:="DeleteObject")> _
        Public Shared Function DeleteObject(ByVal hObject As IntPtr) As Bool
        End Function
    End Class
End Class
