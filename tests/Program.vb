Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports Xunit.Abstractions
Imports Xunit.Sdk

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: TestCaseOrderer("ArtNet2USB.Tests.ByName", "ArtNet2USB.Tests")>

''' <summary>
''' One Form1 for the tests of jobs 1 to 5, made and run on a thread of its own as the program's start
''' does, with standard output (where the board stand-in prints) led into a file that Board reads.
''' </summary>
Public Class Program
    Implements IDisposable
    Private Declare Function dup2 Lib "libc" (ByVal oldfd As Integer, ByVal newfd As Integer) As Integer
    Public Form As Form1
    Private ReadOnly BoardFile As String = Path.GetTempFileName()
    Private ReadOnly Output As New FileStream(BoardFile, FileMode.Open, FileAccess.Write, FileShare.ReadWrite)

    Public Sub New()
        dup2(Output.SafeFileHandle.DangerousGetHandle().ToInt32(), 1)
        Dim ui As New Thread(Sub()
                                 Form = New Form1()
                                 Application.Run(Form)
                             End Sub)
        ui.IsBackground = True
        ui.Start()
        WaitFor(True, Function() Lines().Contains("OpenDevice 0"))
    End Sub

    ''' <summary>
    ''' Makes way for the close test's program: Listen leaves its loop once running is False and frees UDP
    ''' 6454, and the window goes without a close, so that it neither gets that test's close nor kills this process.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        GetType(Form1).GetField("running", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Form, False)
        CType(GetType(Form1).GetField("ListenThread", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form), Thread).Join()
        Form.Invoke(Sub() Form.Dispose())
    End Sub

    Public Function Lines() As String()
        Using reader As New StreamReader(New FileStream(BoardFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Return reader.ReadToEnd().Split(ControlChars.Lf)
        End Using
    End Function

    ''' <summary>The board's ten outputs as last printed: analog 1 and 2, then digital 1 to 8.</summary>
    Public Function Board() As String
        Dim printed = Lines()
        Dim outputs = {"Analog 1 = ", "Analog 2 = "}.Concat(Enumerable.Range(1, 8).Select(Function(k) $"Digital {k} "))
        Return String.Join(" ", outputs.Select(Function(o) printed.LastOrDefault(Function(l) l.StartsWith(o))?.Substring(o.Length)))
    End Function

    ''' <summary>Status, its colour, the sequence bar's style and value, Dimmer 1 and 2 and Switch 1 to 8.</summary>
    Public Function Screen() As String
        Return CStr(Form.Invoke(Function() String.Join(" ",
            {Form.LabelStatus.Text, Form.LabelStatus.ForeColor.Name, Form.ProgressBarSequence.Style.ToString(),
             CStr(Form.ProgressBarSequence.Value), CStr(Form.HScrollBar1.Value), CStr(Form.HScrollBar2.Value)}.Concat(
            {Form.CheckBox1, Form.CheckBox2, Form.CheckBox3, Form.CheckBox4, Form.CheckBox5, Form.CheckBox6, Form.CheckBox7,
             Form.CheckBox8}.Select(Function(box) If(box.Checked, "on", "off"))))))
    End Function

    Public Shared Sub WaitFor(Of T)(expected As T, actual As Func(Of T))
        Dim deadline = DateTime.Now.AddSeconds(15)
        While Not Equals(expected, actual()) AndAlso DateTime.Now < deadline
            Thread.Sleep(20)
        End While
        Assert.Equal(expected, actual())
    End Sub

    Public Shared Sub Send(datagram As Byte())
        Using client As New UdpClient()
            client.Send(datagram, datagram.Length, New IPEndPoint(IPAddress.Loopback, 6454))
        End Using
    End Sub

    ''' <summary>An ArtDmx packet of 530 bytes: sequence in byte 12, length 512, the values from channel 1 on.</summary>
    Public Shared Function ArtDmx(sequence As Byte, ParamArray channels As Byte()) As Byte()
        Dim packet(529) As Byte
        Text.Encoding.ASCII.GetBytes("Art-Net").CopyTo(packet, 0)
        packet(12) = sequence
        packet(16) = 2
        channels.CopyTo(packet, 18)
        Return packet
    End Function
End Class

''' <summary>Runs a class's tests in the order of their names, so that Job1_Start sees the window as it opened.</summary>
Public Class ByName
    Implements ITestCaseOrderer
    Public Function OrderTestCases(Of TTestCase As ITestCase)(testCases As IEnumerable(Of TTestCase)) As IEnumerable(Of TTestCase) Implements ITestCaseOrderer.OrderTestCases
        Return testCases.OrderBy(Function(t) t.TestMethod.Method.Name)
    End Function
End Class
