<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
  Inherits Form

  ' Every field that the device modules fill and collect, named as they name it.
  Friend StaticAngle, RevLimit, DelayComp, PulsesPerRev, IgnMap, IgnMap1Points, IgnMap2Points, ShiftLight, ShiftKillTime As New NumberField
  Friend Advance, Advance1, Advance2, Advance3, Advance4, PowerJet1OnRpm, PowerJet1OffRpm, RevWithoutIgn, MinStartRpm As New NumberField
  Friend Ign1Tps1Angle1, Ign1Tps1Angle2, Ign1Tps1Angle3, Ign1Tps1Angle4, Ign1Tps1Angle5, Ign1Tps1Angle6, Ign1Tps1Angle7, Ign1Tps1Angle8, Ign1Tps1Angle9, Ign1Tps1Angle10, Ign1Tps1Angle11, Ign1Tps1Angle12 As New NumberField
  Friend Ign1Tps1Rpm1, Ign1Tps1Rpm2, Ign1Tps1Rpm3, Ign1Tps1Rpm4, Ign1Tps1Rpm5, Ign1Tps1Rpm6, Ign1Tps1Rpm7, Ign1Tps1Rpm8, Ign1Tps1Rpm9, Ign1Tps1Rpm10, Ign1Tps1Rpm11, Ign1Tps1Rpm12 As New NumberField
  Friend Ign2Tps1Angle1, Ign2Tps1Angle2, Ign2Tps1Angle3, Ign2Tps1Angle4, Ign2Tps1Angle5, Ign2Tps1Angle6, Ign2Tps1Angle7, Ign2Tps1Angle8, Ign2Tps1Angle9, Ign2Tps1Angle10, Ign2Tps1Angle11, Ign2Tps1Angle12 As New NumberField
  Friend Ign2Tps1Rpm1, Ign2Tps1Rpm2, Ign2Tps1Rpm3, Ign2Tps1Rpm4, Ign2Tps1Rpm5, Ign2Tps1Rpm6, Ign2Tps1Rpm7, Ign2Tps1Rpm8, Ign2Tps1Rpm9, Ign2Tps1Rpm10, Ign2Tps1Rpm11, Ign2Tps1Rpm12 As New NumberField
  Friend Ign1Tps2Angle1, Ign1Tps2Angle2, Ign1Tps2Angle3, Ign1Tps2Angle4, Ign1Tps2Angle5, Ign1Tps2Angle6, Ign1Tps2Angle7, Ign1Tps2Angle8, Ign1Tps2Angle9, Ign1Tps2Angle10, Ign1Tps2Angle11, Ign1Tps2Angle12 As New NumberField
  Friend Ign1Tps2Rpm1, Ign1Tps2Rpm2, Ign1Tps2Rpm3, Ign1Tps2Rpm4, Ign1Tps2Rpm5, Ign1Tps2Rpm6, Ign1Tps2Rpm7, Ign1Tps2Rpm8, Ign1Tps2Rpm9, Ign1Tps2Rpm10, Ign1Tps2Rpm11, Ign1Tps2Rpm12 As New NumberField
  Friend Ign2Tps2Angle1, Ign2Tps2Angle2, Ign2Tps2Angle3, Ign2Tps2Angle4, Ign2Tps2Angle5, Ign2Tps2Angle6, Ign2Tps2Angle7, Ign2Tps2Angle8, Ign2Tps2Angle9, Ign2Tps2Angle10, Ign2Tps2Angle11, Ign2Tps2Angle12 As New NumberField
  Friend Ign2Tps2Rpm1, Ign2Tps2Rpm2, Ign2Tps2Rpm3, Ign2Tps2Rpm4, Ign2Tps2Rpm5, Ign2Tps2Rpm6, Ign2Tps2Rpm7, Ign2Tps2Rpm8, Ign2Tps2Rpm9, Ign2Tps2Rpm10, Ign2Tps2Rpm11, Ign2Tps2Rpm12 As New NumberField
  Friend Ign1Tps3Angle1, Ign1Tps3Angle2, Ign1Tps3Angle3, Ign1Tps3Angle4, Ign1Tps3Angle5, Ign1Tps3Angle6, Ign1Tps3Angle7, Ign1Tps3Angle8, Ign1Tps3Angle9, Ign1Tps3Angle10, Ign1Tps3Angle11, Ign1Tps3Angle12 As New NumberField
  Friend Ign1Tps3Rpm1, Ign1Tps3Rpm2, Ign1Tps3Rpm3, Ign1Tps3Rpm4, Ign1Tps3Rpm5, Ign1Tps3Rpm6, Ign1Tps3Rpm7, Ign1Tps3Rpm8, Ign1Tps3Rpm9, Ign1Tps3Rpm10, Ign1Tps3Rpm11, Ign1Tps3Rpm12 As New NumberField
  Friend Ign2Tps3Angle1, Ign2Tps3Angle2, Ign2Tps3Angle3, Ign2Tps3Angle4, Ign2Tps3Angle5, Ign2Tps3Angle6, Ign2Tps3Angle7, Ign2Tps3Angle8, Ign2Tps3Angle9, Ign2Tps3Angle10, Ign2Tps3Angle11, Ign2Tps3Angle12 As New NumberField
  Friend Ign2Tps3Rpm1, Ign2Tps3Rpm2, Ign2Tps3Rpm3, Ign2Tps3Rpm4, Ign2Tps3Rpm5, Ign2Tps3Rpm6, Ign2Tps3Rpm7, Ign2Tps3Rpm8, Ign2Tps3Rpm9, Ign2Tps3Rpm10, Ign2Tps3Rpm11, Ign2Tps3Rpm12 As New NumberField
  Friend SmartShift, IgnMapSw, HighLevelStop As New CheckBox
  Friend PortBox As New ComboBox
  Friend WithEvents ReadButton, WriteButton As New Button

  ''' <summary>
  ''' Lays out the port box, the Read and Write buttons, and one tab page for the fields that both
  ''' devices use and one for each device's own, each row labelled as the text form labels it.
  ''' </summary>
  Private Sub InitializeComponent()
    Dim pages As New TabControl With {.Location = New Point(8, 40), .Size = New Size(944, 350)}
    Dim common As New TabPage("Common"), pdci232 As New TabPage("PDCI-232"), pdci43 As New TabPage("PDCI-43")
    pages.TabPages.AddRange({common, pdci232, pdci43})
    PortBox.SetBounds(8, 10, 160, 24)
    PortBox.Items.AddRange(SerialPort.GetPortNames())
    ReadButton.SetBounds(176, 8, 80, 26)
    ReadButton.Text = "Read"
    WriteButton.SetBounds(264, 8, 80, 26)
    WriteButton.Text = "Write"
    Controls.AddRange({PortBox, ReadButton, WriteButton, pages})
    ClientSize = New Size(960, 398)
    Text = "DalveLin"

    AddRow(common, "static angle", -3276.8, 3276.7, 0.1, StaticAngle)
    AddRow(common, "rev limit", 0, 25500, 100, RevLimit)
    AddRow(common, "delay comp", 0, 2550, 1, DelayComp)
    AddRow(common, "pulse per rev", 0, 255, 1, PulsesPerRev)
    AddRow(common, "ign setting nr", 0, 255, 1, IgnMap)
    AddRow(common, "nr ign points", 0, 255, 1, IgnMap1Points, IgnMap2Points)
    AddRow(common, "shift light", 0, 25500, 100, ShiftLight)
    AddRow(common, "ign sw", 0, 0, 0, IgnMapSw)
    AddRow(common, "advance", -12.8, 12.7, 0.1, Advance)
    AddRow(common, "advance 1", -12.8, 12.7, 0.1, Advance1)
    AddRow(common, "advance 2", -12.8, 12.7, 0.1, Advance2)
    AddRow(pdci232, "ign angle #1 channel 1", -3276.8, 3276.7, 0.1, Ign1Tps1Angle1, Ign1Tps1Angle2, Ign1Tps1Angle3, Ign1Tps1Angle4, Ign1Tps1Angle5, Ign1Tps1Angle6, Ign1Tps1Angle7, Ign1Tps1Angle8, Ign1Tps1Angle9, Ign1Tps1Angle10, Ign1Tps1Angle11, Ign1Tps1Angle12)
    AddRow(pdci232, "ign angle #2 channel 1", -3276.8, 3276.7, 0.1, Ign2Tps1Angle1, Ign2Tps1Angle2, Ign2Tps1Angle3, Ign2Tps1Angle4, Ign2Tps1Angle5, Ign2Tps1Angle6, Ign2Tps1Angle7, Ign2Tps1Angle8, Ign2Tps1Angle9, Ign2Tps1Angle10, Ign2Tps1Angle11, Ign2Tps1Angle12)
    AddRow(pdci232, "ign angle #1 channel 2", -3276.8, 3276.7, 0.1, Ign1Tps2Angle1, Ign1Tps2Angle2, Ign1Tps2Angle3, Ign1Tps2Angle4, Ign1Tps2Angle5, Ign1Tps2Angle6, Ign1Tps2Angle7, Ign1Tps2Angle8, Ign1Tps2Angle9, Ign1Tps2Angle10, Ign1Tps2Angle11, Ign1Tps2Angle12)
    AddRow(pdci232, "ign angle #2 channel 2", -3276.8, 3276.7, 0.1, Ign2Tps2Angle1, Ign2Tps2Angle2, Ign2Tps2Angle3, Ign2Tps2Angle4, Ign2Tps2Angle5, Ign2Tps2Angle6, Ign2Tps2Angle7, Ign2Tps2Angle8, Ign2Tps2Angle9, Ign2Tps2Angle10, Ign2Tps2Angle11, Ign2Tps2Angle12)
    AddRow(pdci232, "ign rev #1 channel 1", 0, 25500, 100, Ign1Tps1Rpm1, Ign1Tps1Rpm2, Ign1Tps1Rpm3, Ign1Tps1Rpm4, Ign1Tps1Rpm5, Ign1Tps1Rpm6, Ign1Tps1Rpm7, Ign1Tps1Rpm8, Ign1Tps1Rpm9, Ign1Tps1Rpm10, Ign1Tps1Rpm11, Ign1Tps1Rpm12)
    AddRow(pdci232, "ign rev #2 channel 1", 0, 25500, 100, Ign2Tps1Rpm1, Ign2Tps1Rpm2, Ign2Tps1Rpm3, Ign2Tps1Rpm4, Ign2Tps1Rpm5, Ign2Tps1Rpm6, Ign2Tps1Rpm7, Ign2Tps1Rpm8, Ign2Tps1Rpm9, Ign2Tps1Rpm10, Ign2Tps1Rpm11, Ign2Tps1Rpm12)
    AddRow(pdci232, "ign rev #1 channel 2", 0, 25500, 100, Ign1Tps2Rpm1, Ign1Tps2Rpm2, Ign1Tps2Rpm3, Ign1Tps2Rpm4, Ign1Tps2Rpm5, Ign1Tps2Rpm6, Ign1Tps2Rpm7, Ign1Tps2Rpm8, Ign1Tps2Rpm9, Ign1Tps2Rpm10, Ign1Tps2Rpm11, Ign1Tps2Rpm12)
    AddRow(pdci232, "ign rev #2 channel 2", 0, 25500, 100, Ign2Tps2Rpm1, Ign2Tps2Rpm2, Ign2Tps2Rpm3, Ign2Tps2Rpm4, Ign2Tps2Rpm5, Ign2Tps2Rpm6, Ign2Tps2Rpm7, Ign2Tps2Rpm8, Ign2Tps2Rpm9, Ign2Tps2Rpm10, Ign2Tps2Rpm11, Ign2Tps2Rpm12)
    AddRow(pdci232, "kill time", 0, 255, 1, ShiftKillTime)
    AddRow(pdci232, "smart shift", 0, 0, 0, SmartShift)
    AddRow(pdci232, "power jet", 0, 25500, 100, PowerJet1OnRpm, PowerJet1OffRpm)
    AddRow(pdci43, "ign angle #1", -3276.8, 3276.7, 0.1, Ign1Tps3Angle1, Ign1Tps3Angle2, Ign1Tps3Angle3, Ign1Tps3Angle4, Ign1Tps3Angle5, Ign1Tps3Angle6, Ign1Tps3Angle7, Ign1Tps3Angle8, Ign1Tps3Angle9, Ign1Tps3Angle10, Ign1Tps3Angle11, Ign1Tps3Angle12)
    AddRow(pdci43, "ign angle #2", -3276.8, 3276.7, 0.1, Ign2Tps3Angle1, Ign2Tps3Angle2, Ign2Tps3Angle3, Ign2Tps3Angle4, Ign2Tps3Angle5, Ign2Tps3Angle6, Ign2Tps3Angle7, Ign2Tps3Angle8, Ign2Tps3Angle9, Ign2Tps3Angle10, Ign2Tps3Angle11, Ign2Tps3Angle12)
    AddRow(pdci43, "ign rev #1", 0, 25500, 100, Ign1Tps3Rpm1, Ign1Tps3Rpm2, Ign1Tps3Rpm3, Ign1Tps3Rpm4, Ign1Tps3Rpm5, Ign1Tps3Rpm6, Ign1Tps3Rpm7, Ign1Tps3Rpm8, Ign1Tps3Rpm9, Ign1Tps3Rpm10, Ign1Tps3Rpm11, Ign1Tps3Rpm12)
    AddRow(pdci43, "ign rev #2", 0, 25500, 100, Ign2Tps3Rpm1, Ign2Tps3Rpm2, Ign2Tps3Rpm3, Ign2Tps3Rpm4, Ign2Tps3Rpm5, Ign2Tps3Rpm6, Ign2Tps3Rpm7, Ign2Tps3Rpm8, Ign2Tps3Rpm9, Ign2Tps3Rpm10, Ign2Tps3Rpm11, Ign2Tps3Rpm12)
    AddRow(pdci43, "advance 3", -12.8, 12.7, 0.1, Advance3)
    AddRow(pdci43, "advance 4", -12.8, 12.7, 0.1, Advance4)
    AddRow(pdci43, "stop sw mode", 0, 0, 0, HighLevelStop)
    AddRow(pdci43, "revs without ignition", 0, 255, 1, RevWithoutIgn)
    AddRow(pdci43, "minimum start rpm", 0, 32767, 1, MinStartRpm)
  End Sub

End Class
