Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Diagnostics

''' <summary>
''' Form1 ties three threads together through shared fields: Listen fills DMXData from the network,
''' USBOut copies it to the board in an endless loop, and TimerAkt_Tick mirrors it on screen
''' whenever Schongelesen says a new packet arrived.
''' </summary>
Public Class Form1
    'Netzwerk Deklarationen
    Dim item(20) As Object
    ''' <summary>
    ''' Set True in Form1_Load before the listener starts; Listen keeps receiving only while it
    ''' stays True.
    ''' </summary>
    Dim running As Boolean
    Dim sequence As Integer
    Dim Client As UdpClient
    Dim IPEndPoint1 As IPEndPoint
    ''' <summary>
    ''' Starts as zeros, so the status shows disconnected until the first packet replaces this
    ''' buffer with the received array.
    ''' </summary>
    Dim data(530) As Byte
    Dim length As Integer
    Dim IP As IPAddress
    Dim ListenThread As Thread

    'GUI Deklarationen
    Dim Schongelesen As Boolean = False

    'USB Deklarationen
    Dim USBAusgabe As Thread
    ''' <summary>
    ''' Index 0 holds the first DMX channel; Listen writes only indices 0 to 511.
    ''' </summary>
    Dim DMXData(1024) As Byte
    Dim Prozess As Process

    'k8055d - DLL Import
    ' Channel numbers given to these calls are 1-based: the code drives analog channels 1 and 2
    ' and digital channels 1 to 8.
    Private Declare Function OpenDevice Lib "k8055d.dll" (ByVal CardAddress As Integer) As Integer
    Private Declare Sub CloseDevice Lib "k8055d.dll" ()
    Private Declare Function ReadAnalogChannel Lib "k8055d.dll" (ByVal Channel As Integer) As Integer
    Private Declare Sub ReadAllAnalog Lib "k8055d.dll" (ByRef Data1 As Integer, ByRef Data2 As Integer)
    Private Declare Sub OutputAnalogChannel Lib "k8055d.dll" (ByVal Channel As Integer, ByVal Data As Integer)
    Private Declare Sub OutputAllAnalog Lib "k8055d.dll" (ByVal Data1 As Integer, ByVal Data2 As Integer)
    Private Declare Sub ClearAnalogChannel Lib "k8055d.dll" (ByVal Channel As Integer)
    Private Declare Sub SetAllAnalog Lib "k8055d.dll" ()
    Private Declare Sub ClearAllAnalog Lib "k8055d.dll" ()
    Private Declare Sub SetAnalogChannel Lib "k8055d.dll" (ByVal Channel As Integer)
    Private Declare Sub WriteAllDigital Lib "k8055d.dll" (ByVal Data As Integer)
    Private Declare Sub ClearDigitalChannel Lib "k8055d.dll" (ByVal Channel As Integer)
    Private Declare Sub ClearAllDigital Lib "k8055d.dll" ()
    Private Declare Sub SetDigitalChannel Lib "k8055d.dll" (ByVal Channel As Integer)
    Private Declare Sub SetAllDigital Lib "k8055d.dll" ()
    Private Declare Function ReadDigitalChannel Lib "k8055d.dll" (ByVal Channel As Integer) As Boolean
    Private Declare Function ReadAllDigital Lib "k8055d.dll" () As Integer
    Private Declare Function ReadCounter Lib "k8055d.dll" (ByVal CounterNr As Integer) As Integer
    Private Declare Sub ResetCounter Lib "k8055d.dll" (ByVal CounterNr As Integer)
    Private Declare Sub SetCounterDebounceTime Lib "k8055d.dll" (ByVal CounterNr As Integer, ByVal DebounceTime As Integer)

    'AktionsBereich
    Public Sub Listen()
        ' The copy counter is declared outside the receive loop, so it must go back to 0 after
        ' every packet.
        Dim n As Integer = 0
        Do
        Try
            Client = New UdpClient()
            Client.ExclusiveAddressUse = False
            ' 6454 is the standard Art-Net UDP port.
            Client.Client.Bind(New IPEndPoint(IPAddress.Any, 6454))
            IPEndPoint1 = New IPEndPoint(2130706433L, 6454)
            IPEndPoint1.Port = 6454
            While (running = True)
                ' Any waiting datagram is read, whatever its size; the length check below drops
                ' the short ones.
                If Client.Available > 0 Then
                    Dim received As Byte() = Client.Receive(IPEndPoint1)
                    ' 530 is 18 header bytes plus 512 channel bytes; shorter packets are dropped
                    ' and the last good values stay in DMXData.
                    If received IsNot Nothing AndAlso received.Length >= 530 Then
                        data = received
                        sequence = data(12)
                        ' The length is big-endian, for example bytes 2 and 0 give 2*256+0 = 512.
                        length = data(16) * 256 + data(17)
                        ' The channel data starts at byte 18, so packet byte 18 becomes
                        ' DMXData(0).
                        While n < 512
                            DMXData(n) = data(n + 18)
                            n += 1
                        End While
                        n = 0
                        ' Tells the timer a fresh packet is ready to display.
                        Schongelesen = False
                    End If
                Else
                    ' Without this pause the loop would spin while no datagram is waiting.
                    Thread.Sleep(50)
                End If
            End While
            Client.Close()
        Catch ex As Exception
            ' Any exception closes the socket, and the loop restarts listening with a new client
            ' while running stays True.
            If Client IsNot Nothing Then
                Client.Close()
            End If
        End Try
        Loop While running
    End Sub
    ''' <summary>
    ''' Because Adresse is 1-based and DMXData 0-based, start address s gives analog 1 from channel
    ''' s, analog 2 from s+1 and switches 1 to 8 from s+2 to s+9; with s = 1 that is channels 1, 2
    ''' and 3 to 10. The maximum 502 reaches index 510, inside the 512 received channels.
    ''' </summary>
    Public Sub USBOut()
        ' This loop runs until the process ends.
        While True
            OutputAnalogChannel(1, DMXData(Adresse.Value - 1))
            OutputAnalogChannel(2, DMXData(Adresse.Value))
            ' A switch is set only at exactly 255; any lower value, even 254, clears it.
            If DMXData(Adresse.Value + 1) = 255 Then
                SetDigitalChannel(1)
            Else
                ClearDigitalChannel(1)
            End If
            If DMXData(Adresse.Value + 2) = 255 Then
                SetDigitalChannel(2)
            Else
                ClearDigitalChannel(2)
            End If
            If DMXData(Adresse.Value + 3) = 255 Then
                SetDigitalChannel(3)
            Else
                ClearDigitalChannel(3)
            End If
            If DMXData(Adresse.Value + 4) = 255 Then
                SetDigitalChannel(4)
            Else
                ClearDigitalChannel(4)
            End If
            If DMXData(Adresse.Value + 5) = 255 Then
                SetDigitalChannel(5)
            Else
                ClearDigitalChannel(5)
            End If
            If DMXData(Adresse.Value + 6) = 255 Then
                SetDigitalChannel(6)
            Else
                ClearDigitalChannel(6)
            End If
            If DMXData(Adresse.Value + 7) = 255 Then
                SetDigitalChannel(7)
            Else
                ClearDigitalChannel(7)
            End If
            If DMXData(Adresse.Value + 8) = 255 Then
                SetDigitalChannel(8)
            Else
                ClearDigitalChannel(8)
            End If
        End While
    End Sub
    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The board is closed before the kill, and killing the process is what stops both worker
        ' threads, since running is never cleared and USBOut has no exit.
        CloseDevice()
        Prozess = Process.GetCurrentProcess
        Prozess.Kill()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must be True before the thread starts, or Listen would leave its loop at once.
        running = True
        ListenThread = New Thread(AddressOf Listen)
        ListenThread.Start()
        ' The board at card address 0 is opened before USBOut begins writing to it.
        OpenDevice(0)
        USBAusgabe = New Thread(AddressOf USBOut)
        USBAusgabe.Start()
    End Sub

    ''' <summary>
    ''' Runs every 25 ms, but updates the controls only once per new packet because Schongelesen is
    ''' set True first, so a packet that arrives during the update is shown at the next tick.
    ''' </summary>
    Private Sub TimerAkt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAkt.Tick
        If Schongelesen = False Then
            Schongelesen = True
            ' Connected is shown only while the first byte of the last packet equals 65.
            If data(0) = 65 Then
                LabelStatus.Text = ("Status: Verbunden")
                LabelStatus.ForeColor = Color.Lime
                ProgressBarSequence.Style = ProgressBarStyle.Continuous
            Else
                LabelStatus.Text = ("Status: Getrennt")
                LabelStatus.ForeColor = Color.Red
                ProgressBarSequence.Style = ProgressBarStyle.Marquee
            End If
            ' Byte 12 is 0 to 255, matching the bar's Maximum of 255, as the scroll bars below
            ' match byte channel values.
            ProgressBarSequence.Value = data(12)
            HScrollBar1.Value = DMXData(Adresse.Value - 1)
            HScrollBar2.Value = DMXData(Adresse.Value)
            If DMXData(Adresse.Value + 1) = 255 Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If
            If DMXData(Adresse.Value + 2) = 255 Then
                CheckBox2.Checked = True
            Else
                CheckBox2.Checked = False
            End If
            If DMXData(Adresse.Value + 3) = 255 Then
                CheckBox3.Checked = True
            Else
                CheckBox3.Checked = False
            End If
            If DMXData(Adresse.Value + 4) = 255 Then
                CheckBox4.Checked = True
            Else
                CheckBox4.Checked = False
            End If
            If DMXData(Adresse.Value + 5) = 255 Then
                CheckBox5.Checked = True
            Else
                CheckBox5.Checked = False
            End If
            If DMXData(Adresse.Value + 6) = 255 Then
                CheckBox6.Checked = True
            Else
                CheckBox6.Checked = False
            End If
            If DMXData(Adresse.Value + 7) = 255 Then
                CheckBox7.Checked = True
            Else
                CheckBox7.Checked = False
            End If
            If DMXData(Adresse.Value + 8) = 255 Then
                CheckBox8.Checked = True
            Else
                CheckBox8.Checked = False
            End If
        End If
    End Sub


End Class
