Imports System.Runtime.InteropServices

''' <summary>
''' Closes a window of another process as a window manager's close box does: the X client
''' message WM_DELETE_WINDOW.
''' </summary>
Module X11
    ''' <summary>
    ''' Seven header fields with their padding, plus 17 longs, come to 192 bytes on 64-bit: 56 bytes
    ''' of header and 136 of data. That is the full size of Xlib's XEvent, which XSendEvent reads.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure ClientMessage
        Public Type As Integer
        Public Serial As IntPtr
        Public SendEvent As Integer
        Public Display As IntPtr
        Public Window As IntPtr
        Public MessageType As IntPtr
        Public Format As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=17)> Public Data As Long()
    End Structure

    <DllImport("libX11.so.6")> Private Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XInternAtom(ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XSendEvent(ByVal display As IntPtr, ByVal window As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByRef message As ClientMessage) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function

    Public Sub CloseWindow(ByVal window As Long)
        Dim display = XOpenDisplay(IntPtr.Zero)
        ' 33 is the X ClientMessage event type, and format 32 makes the data longs. New Long(16)
        ' holds 17 items, matching SizeConst.
        Dim message As New ClientMessage With {.Type = 33, .Window = New IntPtr(window), .Format = 32, .Data = New Long(16) {}}
        message.MessageType = XInternAtom(display, "WM_PROTOCOLS", False)
        ' Passing False for onlyIfExists creates either atom if the server lacks it.
        message.Data(0) = XInternAtom(display, "WM_DELETE_WINDOW", False).ToInt64()
        ' An empty mask with no propagation sends the event to the client that created the window.
        XSendEvent(display, message.Window, False, IntPtr.Zero, message)
        ' XCloseDisplay flushes the output buffer, so the queued event is sent before the
        ' connection closes.
        XCloseDisplay(display)
    End Sub
End Module
