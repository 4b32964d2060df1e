Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports ArtNet2USB.Tests.Program

''' <summary>
''' Closing kills the whole process, and a start while UDP 6454 is taken needs a process of its own, so these tests
''' start the program as a child. The close test closes its window as a user's close reaches it under X11: the client
''' message WM_PROTOCOLS / WM_DELETE_WINDOW.
''' </summary>
Public Class CloseTests
    ''' <summary>
    ''' Bindings into Xlib; window IDs and atoms are C unsigned longs, carried here as IntPtr, which
    ''' has their width on 64-bit Linux.
    ''' </summary>
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal display As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef count As Integer) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByRef name As IntPtr) As Integer
    Private Declare Function XInternAtom Lib "libX11.so.6" (ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As IntPtr
    Private Declare Function XSendEvent Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByVal ev As Long()) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer

    Private Shared Sub CloseWindow(title As String)
        Dim display = XOpenDisplay(IntPtr.Zero)
        Dim root, parent, children As IntPtr
        Dim count As Integer
        XQueryTree(display, XDefaultRootWindow(display), root, parent, children, count)
        For i = 0 To count - 1
            ' XQueryTree hands back a C array of window IDs, so entry i sits i pointer-widths into
            ' it.
            Dim window = Marshal.ReadIntPtr(children, i * IntPtr.Size)
            Dim name As IntPtr
            ' XFetchName returns zero when the window has no name, and AndAlso then skips reading
            ' the pointer.
            If XFetchName(display, window, name) <> 0 AndAlso Marshal.PtrToStringAnsi(name) = title Then
                ' XClientMessageEvent: type ClientMessage (33), window, message_type, format 32, data.l(0)
                Dim ev(23) As Long
                ' The slots assume 8-byte longs: 24 of them give the size of XEvent, and slots 1
                ' to 3 (serial, send_event, display) stay zero.
                ev(0) = 33
                ev(4) = window.ToInt64()
                ev(5) = XInternAtom(display, "WM_PROTOCOLS", False).ToInt64()
                ev(6) = 32
                ev(7) = XInternAtom(display, "WM_DELETE_WINDOW", False).ToInt64()
                ' With propagate False and an empty mask, X delivers the event to the client that
                ' created the window.
                XSendEvent(display, window, False, IntPtr.Zero, ev)
            End If
        Next
        XCloseDisplay(display)
    End Sub

    ''' <summary>The program in a child process, with the 1 MB thread stacks that Windows gives.</summary>
    Private Shared Function StartProgram() As Process
        ' ulimit counts in kilobytes, so 1024 gives 1 MB, and exec replaces the shell with mono,
        ' so Kill, HasExited and the redirected output belong to the program itself.
        Return Process.Start(New ProcessStartInfo("bash", $"-c ""ulimit -s 1024 && exec mono '{GetType(Form1).Assembly.Location}'""") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
    End Function

    <Fact>
    Public Sub Job2_Receive_WaitsWhileAnotherProgramHoldsThePort()
        Dim other As New UdpClient() With {.ExclusiveAddressUse = True}
        ' The port is bound before the child starts, so the child finds it taken from its first
        ' try.
        other.Client.Bind(New IPEndPoint(IPAddress.Any, 6454))
        Using program = StartProgram()
            Try
                Assert.Equal("OpenDevice 0", program.StandardOutput.ReadLine())
                Thread.Sleep(10000)
                other.Close()
                Thread.Sleep(500)
                ' Channel 1 at 128 should print "Analog 1 = 128" once the program holds the port.
                Send(ArtDmx(1, 128))
                Dim line As String
                ' ReadLine gives Nothing when the child's output ends, which stops the loop and
                ' lets the assert fail.
                Do
                    line = program.StandardOutput.ReadLine()
                Loop Until line Is Nothing OrElse line = "Analog 1 = 128"
                Assert.Equal("Analog 1 = 128", line)
            Finally
                ' Covers a failure before the first close; closing an already closed client does
                ' nothing.
                other.Close()
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Job6_Close_ClosesTheBoardAndEndsTheProgram()
        Using program = StartProgram()
            Try
                Assert.Equal("OpenDevice 0", program.StandardOutput.ReadLine())
                ' Thirty tries with 500 ms waits allow about 15 seconds, and the message is resent
                ' because the window may not be up when the first one goes.
                For attempt = 1 To 30
                    CloseWindow("ArtNet 2 USB - Example Lighting")
                    If program.WaitForExit(500) Then Exit For
                Next
                Assert.True(program.HasExited)
                ' After exit, ReadToEnd returns the rest of the output, whose last line must be
                ' CloseDevice.
                Assert.EndsWith("CloseDevice" & vbLf, program.StandardOutput.ReadToEnd())
            Finally
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
    End Sub
End Class
