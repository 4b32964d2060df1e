Imports ArtNet2USB.Tests.Program

''' <summary>
''' All tests share one fixture and so one Form1; ByName runs them in name order, so earlier packets
''' shape what later tests see.
''' </summary>
Public Class Form1Tests
    Implements IClassFixture(Of Program)
    Private ReadOnly P As Program

    Public Sub New(program As Program)
        P = program
    End Sub

    <Fact>
    Public Sub Job1_Start()
        Assert.Equal("ArtNet 2 USB - Example Lighting", P.Form.Text)
        Assert.Equal("Status: Getrennt", P.Form.LabelStatus.Text)
        Assert.Equal(1D, P.Form.Adresse.Value)
        Assert.Contains("OpenDevice 0", P.Lines())
    End Sub

    <Fact>
    Public Sub Job2_Receive_DropsShortDatagramsAndGoesOn()
        Send(ArtDmx(1, 11, 12))
        WaitFor("11 12 off off off off off off off off", AddressOf P.Board)
        ' A cut to 14 bytes, before the length field, and one to 529, one short of full, must both
        ' be dropped, leaving 11 12.
        For Each size In {14, 529}
            Send(ArtDmx(2, 99, 99).Take(size).ToArray())
        Next
        Thread.Sleep(500)
        Assert.Equal("11 12 off off off off off off off off", P.Board())
        Send(ArtDmx(3, 13, 14))
        WaitFor("13 14 off off off off off off off off", AddressOf P.Board)
    End Sub

    <Fact>
    Public Sub Job3_DriveTheBoard_SwitchesOnlyAt255()
        ' Only 255 turns a digital output on; channels 1 and 2 pass their values.
        Send(ArtDmx(4, 100, 200, 255, 254, 255, 254, 255, 254, 255, 254))
        WaitFor("100 200 on off on off on off on off", AddressOf P.Board)
    End Sub

    <Fact>
    Public Sub Job4_MirrorOnScreen()
        Send(ArtDmx(7, 50, 60, 255, 254, 0, 0, 0, 0, 0, 255))
        WaitFor("Status: Verbunden Lime Continuous 7 50 60 on off off off off off off on", AddressOf P.Screen)
        Dim notArtNet = ArtDmx(8, 50, 60, 255)
        ' Zeroing byte 0 breaks the header; the expected screen still shows sequence 8 and this
        ' packet's channels.
        notArtNet(0) = 0
        Send(notArtNet)
        WaitFor("Status: Getrennt Red Marquee 8 50 60 on off off off off off off off", AddressOf P.Screen)
    End Sub

    <Fact>
    Public Sub Job5_StartAddress_MovesTheChannels()
        Try
            Send(ArtDmx(9, 21, 22, 23, 24, 255, 0, 0, 0, 0, 0, 0, 255))
            WaitFor("21 22 off off on off off off off off", AddressOf P.Board)
            WaitFor("Status: Verbunden Lime Continuous 9 21 22 off off on off off off off off", AddressOf P.Screen)
            ' From address 3, analog reads 23 and 24 and the switches read channels 5 to 12, and
            ' the board follows without a new packet.
            P.Form.Invoke(Sub() P.Form.Adresse.Value = 3)
            WaitFor("23 24 on off off off off off off on", AddressOf P.Board)
            Send(ArtDmx(10, 21, 22, 23, 24, 255, 0, 0, 0, 0, 0, 0, 255))
            WaitFor("Status: Verbunden Lime Continuous 10 23 24 on off off off off off off on", AddressOf P.Screen)
        Finally
            ' Restores address 1 for the tests that share this form afterwards.
            P.Form.Invoke(Sub() P.Form.Adresse.Value = 1)
        End Try
    End Sub
End Class
