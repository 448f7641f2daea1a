''' <summary>
''' Read and Write as their buttons run them, against the unit's stand-in on a free port.
''' </summary>
Public Class UnitLinkTests

  ''' <summary>
  ''' The form is the project's default instance, so it is the same one the module routines fill and
  ''' read.
  ''' </summary>
  Private ReadOnly form As Form1 = Global.DalveLin.My.MyProject.Forms.Form1

  ''' <summary>
  ''' Starts a blank stand-in of the device and points the port box at it.
  ''' </summary>
  Private Sub StartUnit(ByVal kind As String)
    ' Each test reloads a blank image, 236 or 130 bytes, so no bytes carry over from another test.
    PdciUnit_mod.Load(kind, "")
    ' Port 0 lets the system choose a free port, which is read back from LocalEndpoint below.
    Dim listener As Sockets.TcpListener = PdciUnit_mod.Listen(0)
    ' Serve never returns, so a background thread keeps it from holding the test process open.
    Dim serving As New Thread(Sub() PdciUnit_mod.Serve(listener)) With {.IsBackground = True}
    serving.Start()
    form.PortBox.Text = "localhost:" & CType(listener.LocalEndpoint, IPEndPoint).Port
  End Sub

  <Fact>
  Public Sub ReadPdci232FillsTheFieldsFromTheImage()
    StartUnit("232")
    ' This is the unit's own array, so the writes below change what R sends back.
    Dim image() As Byte = PdciUnit_mod.image
    ' Bytes 0 and 1 give the data version "0103" that the title must show.
    image(0) = 1 : image(1) = 3
    ' Read low byte first, E7 FF is -25 in tenths.
    image(2) = &HE7 : image(3) = &HFF ' static angle -2.5
    ' 120 in hundreds gives 12000.
    image(4) = 120 ' rev limit 12000
    image(5) = 15 ' delay comp 150
    ' 7FFF is 32767 in tenths.
    image(32) = &HFF : image(33) = &H7F ' map 1 tps 1 angle 1: 3276.7
    image(223) = 255 ' map 2 tps 2 rpm 12: 25500
    image(226) = 9 ' map 2 points
    image(229) = 1 ' smart shift
    ' 241 as a signed byte is -15 in tenths.
    image(231) = 241 ' advance -1.5
    image(234) = 130 : image(235) = 129 ' power jet on 13000, off 12900
    ReadAvrEepData()
    Assert.Equal(-2.5D, form.StaticAngle.Value)
    Assert.Equal(12000D, form.RevLimit.Value)
    Assert.Equal(150D, form.DelayComp.Value)
    Assert.Equal(3276.7D, form.Ign1Tps1Angle1.Value)
    Assert.Equal(25500D, form.Ign2Tps2Rpm12.Value)
    Assert.Equal(9D, form.IgnMap2Points.Value)
    Assert.True(form.SmartShift.Checked)
    Assert.Equal(-1.5D, form.Advance.Value)
    Assert.Equal(13000D, form.PowerJet1OnRpm.Value)
    Assert.Equal(12900D, form.PowerJet1OffRpm.Value)
    Assert.Contains("PDCI-232", form.Text)
    Assert.Contains("0103", form.Text)
  End Sub

  <Fact>
  Public Sub WritePdci232LeavesThePackedFieldsInTheUnit()
    StartUnit("232")
    form.StaticAngle.Value = -2.5D
    form.RevLimit.Value = 12000
    form.DelayComp.Value = 150
    form.Ign1Tps1Angle1.Value = 12.5D
    form.Ign1Tps1Rpm1.Value = 4500
    form.SmartShift.Checked = True
    form.Advance.Value = -1.5D
    WriteAvrEepData()
    Dim image() As Byte = PdciUnit_mod.image
    Assert.Equal(236, image.Length)
    ' -2.5 is -25, stored as E7 FF; 12000 / 100 = 120 and 150 / 10 = 15.
    Assert.Equal({&HE7, &HFF, 120, 15}, image.Skip(2).Take(4).Select(Function(b) CInt(b)))
    ' 12.5 is 125 tenths, with the low byte first and a high byte of 0.
    Assert.Equal({125, 0}, image.Skip(32).Take(2).Select(Function(b) CInt(b)))
    ' 4500 / 100 = 45.
    Assert.Equal(45, image(164))
    Assert.Equal(1, image(229))
    ' -1.5 is -15 tenths, stored as the unsigned byte 241.
    Assert.Equal(241, image(231))
  End Sub

  <Fact>
  Public Sub ReadPdci43FillsTheFieldsFromTheImage()
    StartUnit("43")
    Dim image() As Byte = PdciUnit_mod.image
    ' 7D 00 is 125, which is 12.5 in tenths.
    image(2) = &H7D : image(3) = 0 ' static angle 12.5
    image(5) = 200 ' delay comp, plain
    ' 9C FF, read low byte first, is -100, which is -10 in tenths.
    image(78) = &H9C : image(79) = &HFF ' map 2 angle 12: -10
    image(115) = 130 ' map 2 rpm 12: 13000
    image(125) = 241 ' advance 4: -1.5
    image(126) = 1 ' stop switch mode
    image(127) = 3 ' revs without ignition
    image(128) = &HFF : image(129) = &H7F ' minimum start rpm 32767
    ReadAvrEepData()
    Assert.Equal(12.5D, form.StaticAngle.Value)
    Assert.Equal(200D, form.DelayComp.Value)
    Assert.Equal(-10D, form.Ign2Tps3Angle12.Value)
    Assert.Equal(13000D, form.Ign2Tps3Rpm12.Value)
    Assert.Equal(-1.5D, form.Advance4.Value)
    Assert.True(form.HighLevelStop.Checked)
    Assert.Equal(3D, form.RevWithoutIgn.Value)
    Assert.Equal(32767D, form.MinStartRpm.Value)
    Assert.Contains("PDCI-43", form.Text)
  End Sub

  <Fact>
  Public Sub WritePdci43LeavesThePackedFieldsInTheUnit()
    StartUnit("43")
    ' The V answer turns these into AvrDataVer "0305", which the write must keep in bytes 0 and 1.
    PdciUnit_mod.image(0) = 3 : PdciUnit_mod.image(1) = 5
    form.DelayComp.Value = 200
    form.Ign2Tps3Angle12.Value = -10
    form.Ign1Tps3Rpm1.Value = 4500
    form.Advance3.Value = 2.5D
    form.HighLevelStop.Checked = True
    form.MinStartRpm.Value = 1500
    WriteAvrEepData()
    Dim image() As Byte = PdciUnit_mod.image
    Assert.Equal(130, image.Length)
    Assert.Equal({3, 5}, image.Take(2).Select(Function(b) CInt(b)))
    Assert.Equal(200, image(5))
    Assert.Equal({&H9C, &HFF}, image.Skip(78).Take(2).Select(Function(b) CInt(b)))
    Assert.Equal(45, image(92))
    ' 2.5 is 25 in tenths.
    Assert.Equal(25, image(124))
    Assert.Equal(1, image(126))
    ' 1500 is 0x05DC, sent low byte first.
    Assert.Equal({&HDC, &H5}, image.Skip(128).Take(2).Select(Function(b) CInt(b)))
  End Sub

End Class
