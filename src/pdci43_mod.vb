''' <summary>
''' Converts PDCI-43 settings between a character-encoded EEPROM dump, a tagged text block of lines
''' shaped "NN: values &lt;label&gt;", the Form1 editing controls and a 130-byte dataArray image.
''' Data flows from the dump to tagged text, from tagged text into the controls, from the controls
''' back to tagged text in DalveLin.avrDataString, and from tagged text into dataArray. Parsing
''' always goes through GetDataPosition and GetDataLength, keyed by a two-character tag and a value
''' index, so every method must agree on tags and per-line value counts. Scaling mirrors between
''' directions: tenths for angles and advances, hundreds for rev limit, shift light and rpm points.
''' </summary>
Module pdci43_mod
#Region " Sub ConvertAvrEepDataToString_pdci43 "
    ''' <summary>
    ''' Builds the tagged text block from an EEPROM dump string by reading fixed character offsets.
    ''' Character offsets match the byte layout written by ConvertAvrStringToEepData_pdci43 at two
    ''' characters per byte, starting at dataArray(2): offset = 2 * (byte index - 2), so "0a" at
    ''' character 60 is dataArray(32). A StringIn shorter than 256 characters makes a Substring call
    ''' throw.
    ''' </summary>
    Public Function ConvertAvrEepDataToString_pdci43(ByVal StringIn As String) As String
        Dim returnString As String
        Dim st As String
        Dim r1 As String
        Dim r2 As String
        Dim r3 As String
        Dim r4 As String
        Dim r5 As String
        Dim r6 As String
        Dim r7 As String
        Dim r8 As String
        Dim r9 As String
        Dim r10 As String
        Dim r11 As String
        Dim r12 As String


        ' Tag 00 carries no value; the text format still starts with it so both builders produce
        ' the same line sequence.
        returnString = "00: " & vbCrLf
        ' Tags 01 to 04 come from the version fields held in AVRcommand_mod, not from StringIn, so
        ' they reflect whatever those fields held when this runs.
        returnString = returnString + "01: " + AVRcommand_mod.AvrDeviceVerTxt + " <device ver>" + vbCrLf
        returnString = returnString + "02: " + AVRcommand_mod.AvrBootVer + " <boot ver>" + vbCrLf
        returnString = returnString + "03: " + AVRcommand_mod.AvrSoftwareVer + " <software ver>" + vbCrLf
        returnString = returnString + "04: " + AVRcommand_mod.AvrDataVer + " <data ver>" + vbCrLf

        ' A four-character field is decoded as one 16-bit value and shown in tenths, so a stored
        ' 155 displays as 15.5; the reverse conversion multiplies by 10.
        st = Convert16StrToDec(StringIn.Substring(0, 4)) / 10
        returnString = returnString + "05: " + st & " <static angle>" + vbCrLf

        ' Rev limit is stored in hundreds of rpm in one byte, so a stored 120 is shown as 12000;
        ' ConvertAvrStringToEepData_pdci43 divides by 100 to get back to 120.
        st = ConvertStrToDec(StringIn.Substring(4, 2)) * 100
        returnString = returnString + "06: " + st & " <rev limit>" + vbCrLf

        st = ConvertStrToDec(StringIn.Substring(6, 2))
        returnString = returnString + "07: " + st & " <delay comp>" + vbCrLf

        st = ConvertStrToDec(StringIn.Substring(8, 2))
        returnString = returnString + "08: " + st & " <pulse per rev>" + vbCrLf

        st = ConvertStrToDec(StringIn.Substring(10, 2))
        returnString = returnString + "09: " + st & " <ign setting nr>" + vbCrLf

        ' Twelve 16-bit angle values, four characters each, starting at character 60 (dataArray 32
        ' to 55); each is shown in tenths.
        st = Convert16StrToDec(StringIn.Substring(60, 4)) / 10 : _
        r2 = Convert16StrToDec(StringIn.Substring(64, 4)) / 10 : _
        r3 = Convert16StrToDec(StringIn.Substring(68, 4)) / 10 : _
        r4 = Convert16StrToDec(StringIn.Substring(72, 4)) / 10 : _
        r5 = Convert16StrToDec(StringIn.Substring(76, 4)) / 10 : _
        r6 = Convert16StrToDec(StringIn.Substring(80, 4)) / 10 : _
        r7 = Convert16StrToDec(StringIn.Substring(84, 4)) / 10 : _
        r8 = Convert16StrToDec(StringIn.Substring(88, 4)) / 10 : _
        r9 = Convert16StrToDec(StringIn.Substring(92, 4)) / 10 : _
        r10 = Convert16StrToDec(StringIn.Substring(96, 4)) / 10 : _
        r11 = Convert16StrToDec(StringIn.Substring(100, 4)) / 10 : _
        r12 = Convert16StrToDec(StringIn.Substring(104, 4)) / 10

        ' All twelve values share one line separated by spaces, so the parsers pick them out by
        ' value index 0 to 11 after the "0a:" tag.
        returnString = returnString + "0a: " + st & " " + r2 & " " + r3 & " " + r4 & " " + r5 & " " +
                        r6 & " " + r7 & " " + r8 & " " + r9 & " " + r10 & " " + r11 & " " + r12 & " " +
                        "<ign angle #1>" + vbCrLf

        ' Second angle table at characters 108 to 155, i.e. dataArray 56 to 79. Characters 156 to
        ' 179 are skipped; they correspond to the fixed 20..130 bytes that
        ' ConvertAvrStringToEepData_pdci43 writes.
        st = Convert16StrToDec(StringIn.Substring(108, 4)) / 10 : _
        r2 = Convert16StrToDec(StringIn.Substring(112, 4)) / 10 : _
        r3 = Convert16StrToDec(StringIn.Substring(116, 4)) / 10 : _
        r4 = Convert16StrToDec(StringIn.Substring(120, 4)) / 10 : _
        r5 = Convert16StrToDec(StringIn.Substring(124, 4)) / 10 : _
        r6 = Convert16StrToDec(StringIn.Substring(128, 4)) / 10 : _
        r7 = Convert16StrToDec(StringIn.Substring(132, 4)) / 10 : _
        r8 = Convert16StrToDec(StringIn.Substring(136, 4)) / 10 : _
        r9 = Convert16StrToDec(StringIn.Substring(140, 4)) / 10 : _
        r10 = Convert16StrToDec(StringIn.Substring(144, 4)) / 10 : _
        r11 = Convert16StrToDec(StringIn.Substring(148, 4)) / 10 : _
        r12 = Convert16StrToDec(StringIn.Substring(152, 4)) / 10
        returnString = returnString + "0b: " + st & " " + r2 & " " + r3 & " " + r4 & " " + r5 & " " +
                r6 & " " + r7 & " " + r8 & " " + r9 & " " + r10 & " " + r11 & " " + r12 & " " +
                "<ign angle #2>" + vbCrLf

        ' Rpm points are single bytes in hundreds of rpm; the scaling is done textually by
        ' appending "00" to each value below, e.g. a stored 35 becomes "3500".
        st = ConvertStrToDec(StringIn.Substring(180, 2)) : _
        r2 = ConvertStrToDec(StringIn.Substring(182, 2)) : _
        r3 = ConvertStrToDec(StringIn.Substring(184, 2)) : _
        r4 = ConvertStrToDec(StringIn.Substring(186, 2)) : _
        r5 = ConvertStrToDec(StringIn.Substring(188, 2)) : _
        r6 = ConvertStrToDec(StringIn.Substring(190, 2)) : _
        r7 = ConvertStrToDec(StringIn.Substring(192, 2)) : _
        r8 = ConvertStrToDec(StringIn.Substring(194, 2)) : _
        r9 = ConvertStrToDec(StringIn.Substring(196, 2)) : _
        r10 = ConvertStrToDec(StringIn.Substring(198, 2)) : _
        r11 = ConvertStrToDec(StringIn.Substring(200, 2)) : _
        r12 = ConvertStrToDec(StringIn.Substring(202, 2))
        ' The literal "00 " after each value both multiplies by 100 in text and supplies the space
        ' separator between values.
        returnString = returnString + "0c: " + st & "00 " + r2 & "00 " + r3 & "00 " + r4 & "00 " + r5 & "00 " + _
                r6 & "00 " + r7 & "00 " + r8 & "00 " + r9 & "00 " + r10 & "00 " + r11 & "00 " + r12 & "00 " + _
                "<ign rev #1>" + vbCrLf

        ' Second rpm table at characters 204 to 227 (dataArray 104 to 115); characters 228 and 229
        ' are skipped, matching the constant 5 stored at dataArray(116).
        st = ConvertStrToDec(StringIn.Substring(204, 2)) : _
        r2 = ConvertStrToDec(StringIn.Substring(206, 2)) : _
        r3 = ConvertStrToDec(StringIn.Substring(208, 2)) : _
        r4 = ConvertStrToDec(StringIn.Substring(210, 2)) : _
        r5 = ConvertStrToDec(StringIn.Substring(212, 2)) : _
        r6 = ConvertStrToDec(StringIn.Substring(214, 2)) : _
        r7 = ConvertStrToDec(StringIn.Substring(216, 2)) : _
        r8 = ConvertStrToDec(StringIn.Substring(218, 2)) : _
        r9 = ConvertStrToDec(StringIn.Substring(220, 2)) : _
        r10 = ConvertStrToDec(StringIn.Substring(222, 2)) : _
        r11 = ConvertStrToDec(StringIn.Substring(224, 2)) : _
        r12 = ConvertStrToDec(StringIn.Substring(226, 2))
        returnString = returnString + "0d: " + st & "00 " + r2 & "00 " + r3 & "00 " + r4 & "00 " + r5 & "00 " + _
                r6 & "00 " + r7 & "00 " + r8 & "00 " + r9 & "00 " + r10 & "00 " + r11 & "00 " + r12 & "00 " + _
                "<ign rev #2>" + vbCrLf

        ' Two point counts share the 0e line; readers fetch them with value index 0 and 1.
        st = ConvertStrToDec(StringIn.Substring(230, 2)) : _
        r1 = ConvertStrToDec(StringIn.Substring(232, 2))
        returnString = returnString + "0e: " + st & " " + r1 & " " + "<nr ign points>" + vbCrLf

        ' Shift light is stored in hundreds of rpm, like the rev limit.
        st = ConvertStrToDec(StringIn.Substring(234, 2)) * 100
        returnString = returnString + "0f: " + st & " " + "<shift light>" + vbCrLf

        st = ConvertStrToDec(StringIn.Substring(236, 2))
        returnString = returnString + "10: " + st & " " + "<ign sw>" + vbCrLf

        ' Advance bytes are decoded as signed and shown in tenths, so a byte that decodes to -25
        ' is shown as -2.5; ConvertAvrStringToEepData_pdci43 keeps the low byte of value * 10 when
        ' writing.
        st = ConvertStrToSignedDec(StringIn.Substring(238, 2)) / 10
        returnString = returnString + "11: " + st & " " + "<advance>" + vbCrLf

        st = ConvertStrToSignedDec(StringIn.Substring(240, 2)) / 10
        returnString = returnString + "12: " + st & " " + "<advance 1>" + vbCrLf

        st = ConvertStrToSignedDec(StringIn.Substring(242, 2)) / 10
        returnString = returnString + "13: " + st & " " + "<advance 2>" & vbCrLf

        st = ConvertStrToSignedDec(StringIn.Substring(244, 2)) / 10
        returnString = returnString + "14: " + st & " " + "<advance 3>" & vbCrLf

        st = ConvertStrToSignedDec(StringIn.Substring(246, 2)) / 10
        returnString = returnString + "15: " + st & " " + "<advance 4>" & vbCrLf

        ' Stop switch mode is decoded signed but not scaled; CollectData_pdci43 only writes 0 or 1
        ' here.
        st = ConvertStrToSignedDec(StringIn.Substring(248, 2))
        returnString = returnString + "16: " + st & " " + "<stop sw mode>" & vbCrLf

        st = ConvertStrToDec(StringIn.Substring(250, 2))
        returnString = returnString + "17: " + st & " " + "<revs without ignition>" & vbCrLf

        ' Minimum start rpm is a 16-bit value without scaling, the only four-character field after
        ' the angle tables.
        st = Convert16StrToDec(StringIn.Substring(252, 4))
        returnString = returnString + "18: " + st & " " + "<minimum start rpm>" & vbCrLf

        Return returnString

    End Function
#End Region

#Region " Sub ShowDataString_pdci43 "
    ''' <summary>
    ''' Fills the Form1 controls from DalveLin.avrDataString. Each field is located by tag and value
    ''' index, then cut out with the length GetDataLength reports. The text stays as parsed, except
    ''' for the two check boxes.
    ''' </summary>
    Public Sub ShowDataString_pdci43()
        Dim lenght As UInt32
        Dim value As UInt32
        Dim d1, d2, d3, d4 As Byte

        ' dataError is cleared before the lookups; the checks near the end decide on
        ' DalveLin.dataError after them.
        dataError = 0

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "05:", 0)
        lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.StaticAngle.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "06:", 0)
        lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.RevLimit.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "07:", 0)
        lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.DelayComp.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "08:", 0)
        lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.PulsesPerRev.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "09:", 0)
        lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.IgnMap.Text = DalveLin.avrDataString.Substring(value, lenght)

        ' GetDataPosition's third argument selects the nth space-separated value after the tag, so
        ' loop index 0 to 11 maps to controls 1 to 12 in order.
        For d1 = 0 To 11
            value = DalveLin.GetDataPosition(DalveLin.avrDataString, "0a:", d1)
            lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
            If (d1 = 0) Then Form1.Ign1Tps3Angle1.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d1 = 1) Then Form1.Ign1Tps3Angle2.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d1 = 2) Then Form1.Ign1Tps3Angle3.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d1 = 3) Then Form1.Ign1Tps3Angle4.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d1 = 4) Then Form1.Ign1Tps3Angle5.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d1 = 5) Then Form1.Ign1Tps3Angle6.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d1 = 6) Then Form1.Ign1Tps3Angle7.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d1 = 7) Then Form1.Ign1Tps3Angle8.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d1 = 8) Then Form1.Ign1Tps3Angle9.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d1 = 9) Then Form1.Ign1Tps3Angle10.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d1 = 10) Then Form1.Ign1Tps3Angle11.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d1 = 11) Then Form1.Ign1Tps3Angle12.Text = DalveLin.avrDataString.Substring(value, lenght)
        Next

        For d2 = 0 To 11
            value = DalveLin.GetDataPosition(DalveLin.avrDataString, "0b:", d2)
            lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
            If (d2 = 0) Then Form1.Ign2Tps3Angle1.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d2 = 1) Then Form1.Ign2Tps3Angle2.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d2 = 2) Then Form1.Ign2Tps3Angle3.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d2 = 3) Then Form1.Ign2Tps3Angle4.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d2 = 4) Then Form1.Ign2Tps3Angle5.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d2 = 5) Then Form1.Ign2Tps3Angle6.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d2 = 6) Then Form1.Ign2Tps3Angle7.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d2 = 7) Then Form1.Ign2Tps3Angle8.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d2 = 8) Then Form1.Ign2Tps3Angle9.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d2 = 9) Then Form1.Ign2Tps3Angle10.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d2 = 10) Then Form1.Ign2Tps3Angle11.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d2 = 11) Then Form1.Ign2Tps3Angle12.Text = DalveLin.avrDataString.Substring(value, lenght)
        Next

        For d3 = 0 To 11
            value = DalveLin.GetDataPosition(DalveLin.avrDataString, "0c:", d3)
            lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
            If (d3 = 0) Then Form1.Ign1Tps3Rpm1.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d3 = 1) Then Form1.Ign1Tps3Rpm2.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d3 = 2) Then Form1.Ign1Tps3Rpm3.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d3 = 3) Then Form1.Ign1Tps3Rpm4.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d3 = 4) Then Form1.Ign1Tps3Rpm5.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d3 = 5) Then Form1.Ign1Tps3Rpm6.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d3 = 6) Then Form1.Ign1Tps3Rpm7.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d3 = 7) Then Form1.Ign1Tps3Rpm8.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d3 = 8) Then Form1.Ign1Tps3Rpm9.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d3 = 9) Then Form1.Ign1Tps3Rpm10.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d3 = 10) Then Form1.Ign1Tps3Rpm11.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d3 = 11) Then Form1.Ign1Tps3Rpm12.Text = DalveLin.avrDataString.Substring(value, lenght)
        Next

        For d4 = 0 To 11
            value = DalveLin.GetDataPosition(DalveLin.avrDataString, "0d:", d4)
            lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
            If (d4 = 0) Then Form1.Ign2Tps3Rpm1.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d4 = 1) Then Form1.Ign2Tps3Rpm2.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d4 = 2) Then Form1.Ign2Tps3Rpm3.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d4 = 3) Then Form1.Ign2Tps3Rpm4.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d4 = 4) Then Form1.Ign2Tps3Rpm5.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d4 = 5) Then Form1.Ign2Tps3Rpm6.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d4 = 6) Then Form1.Ign2Tps3Rpm7.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d4 = 7) Then Form1.Ign2Tps3Rpm8.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d4 = 8) Then Form1.Ign2Tps3Rpm9.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d4 = 9) Then Form1.Ign2Tps3Rpm10.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d4 = 10) Then Form1.Ign2Tps3Rpm11.Text = DalveLin.avrDataString.Substring(value, lenght)
            If (d4 = 11) Then Form1.Ign2Tps3Rpm12.Text = DalveLin.avrDataString.Substring(value, lenght)
        Next

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "0e:", 0) : _
                lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.IgnMap1Points.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "0e:", 1) : _
                lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.IgnMap2Points.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "0f:", 0) : _
                lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.ShiftLight.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "10:", 0) : _
                lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        ' The substring is converted implicitly from String to Boolean; numeric text converts as a
        ' number, so "0" gives False and "1" gives True, matching what CollectData_pdci43 writes.
        Form1.IgnMapSw.Checked = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "11:", 0) : _
                lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.Advance.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "12:", 0) : _
                lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.Advance1.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "13:", 0) : _
                lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.Advance2.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "14:", 0) : _
                lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.Advance3.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "15:", 0) : _
                lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.Advance4.Text = DalveLin.avrDataString.Substring(value, lenght)

        value = DalveLin.GetDataPosition(DalveLin.avrDataString, "16:", 0) : _
                lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
        Form1.HighLevelStop.Checked = DalveLin.avrDataString.Substring(value, lenght)

        ' Tags 17 and 18 are read only if no earlier lookup has set DalveLin.dataError.
        If (DalveLin.dataError = 1) Then
        Else
            value = DalveLin.GetDataPosition(DalveLin.avrDataString, "17:", 0) : _
                    lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
            Form1.RevWithoutIgn.Text = DalveLin.avrDataString.Substring(value, lenght)

            value = DalveLin.GetDataPosition(DalveLin.avrDataString, "18:", 0) : _
                    lenght = DalveLin.GetDataLength(DalveLin.avrDataString, value)
            Form1.MinStartRpm.Text = DalveLin.avrDataString.Substring(value, lenght)

            ' If reading tags 17 or 18 sets the flag, both controls get the defaults 1 and 200 and
            ' the flag is cleared, so a text block without these two tags loads without an error
            ' message.
            If (DalveLin.dataError = 1) Then
                Form1.RevWithoutIgn.Text = 1
                Form1.MinStartRpm.Text = 200
                DalveLin.dataError = 0
            End If
        End If

        ' Only a flag set before tags 17 and 18, or one not cleared by the default branch, reaches
        ' this message.
        If (DalveLin.dataError = 1) Then
            MsgBox("Data error!", , "Error!")
        End If
    End Sub

#End Region

#Region " Sub CollectData_pdci43 "
    ''' <summary>
    ''' Rebuilds DalveLin.avrDataString from the current control values in the same tag order and
    ''' value counts that ShowDataString_pdci43 and ConvertAvrStringToEepData_pdci43 parse. Values
    ''' are written in display units, such as degrees and plain rpm, not in the stored byte units.
    ''' </summary>
    Public Sub CollectData_pdci43()
        Dim st As String
        Dim r1, r2, r3, r4, r5, r6, r7, r8, r9, r10, r11 As String

        DalveLin.avrDataString = "00: " & vbCrLf
        ' The device line is written as the fixed text "PDCI-43", unlike
        ' ConvertAvrEepDataToString_pdci43, which takes it from AVRcommand_mod.AvrDeviceVerTxt.
        DalveLin.avrDataString = DalveLin.avrDataString & "01: " & "PDCI-43" & " <device ver>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "02: " & AVRcommand_mod.AvrBootVer & " <boot ver>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "03: " & AVRcommand_mod.AvrSoftwareVer & " <software ver>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "04: " & AVRcommand_mod.AvrDataVer & " <data ver>" & vbCrLf

        ' Value * 10 / 10 yields a Double of the same value, so a fractional angle such as 12.5 is
        ' written as 12.5.
        st = (Form1.StaticAngle.Value * 10 / 10) & " <static angle>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "05: " & st

        st = Form1.RevLimit.Value & " <rev limit>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "06: " & st

        st = Form1.DelayComp.Value & " <delay comp>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "07: " & st

        st = Form1.PulsesPerRev.Value & " <pulse per rev>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "08: " & st

        st = Form1.IgnMap.Value & " <ign setting nr>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "09: " & st

        ' ign angle #1
        st = Form1.Ign1Tps3Angle1.Value : _
        r1 = Form1.Ign1Tps3Angle2.Value : _
        r2 = Form1.Ign1Tps3Angle3.Value : _
        r3 = Form1.Ign1Tps3Angle4.Value : _
        r4 = Form1.Ign1Tps3Angle5.Value : _
        r5 = Form1.Ign1Tps3Angle6.Value : _
        r6 = Form1.Ign1Tps3Angle7.Value : _
        r7 = Form1.Ign1Tps3Angle8.Value : _
        r8 = Form1.Ign1Tps3Angle9.Value : _
        r9 = Form1.Ign1Tps3Angle10.Value : _
        r10 = Form1.Ign1Tps3Angle11.Value : _
        r11 = Form1.Ign1Tps3Angle12.Value

        ' Twelve values plus a trailing label on one line; the parsers rely on the value count,
        ' and the label text itself is not part of any value.
        DalveLin.avrDataString = DalveLin.avrDataString & "0a: " & st & " " & r1 & " " & r2 & " " & r3 & " " & r4 & " " & r5 & " " & _
                r6 & " " & r7 & " " & r8 & " " & r9 & " " & r10 & " " & r11 & " " & "<ign angle #1>" & vbCrLf

        ' ign angle #2
        st = Form1.Ign2Tps3Angle1.Value : _
        r1 = Form1.Ign2Tps3Angle2.Value : _
        r2 = Form1.Ign2Tps3Angle3.Value : _
        r3 = Form1.Ign2Tps3Angle4.Value : _
        r4 = Form1.Ign2Tps3Angle5.Value : _
        r5 = Form1.Ign2Tps3Angle6.Value : _
        r6 = Form1.Ign2Tps3Angle7.Value : _
        r7 = Form1.Ign2Tps3Angle8.Value : _
        r8 = Form1.Ign2Tps3Angle9.Value : _
        r9 = Form1.Ign2Tps3Angle10.Value : _
        r10 = Form1.Ign2Tps3Angle11.Value : _
        r11 = Form1.Ign2Tps3Angle12.Value

        DalveLin.avrDataString = DalveLin.avrDataString & "0b: " & st & " " & r1 & " " & r2 & " " & r3 & " " & r4 & " " & r5 & " " & _
                r6 & " " & r7 & " " & r8 & " " & r9 & " " & r10 & " " & r11 & " " & "<ign angle #2>" & vbCrLf

        ' ign rpm #1

        st = Form1.Ign1Tps3Rpm1.Value : _
        r1 = Form1.Ign1Tps3Rpm2.Value : _
        r2 = Form1.Ign1Tps3Rpm3.Value : _
        r3 = Form1.Ign1Tps3Rpm4.Value : _
        r4 = Form1.Ign1Tps3Rpm5.Value : _
        r5 = Form1.Ign1Tps3Rpm6.Value : _
        r6 = Form1.Ign1Tps3Rpm7.Value : _
        r7 = Form1.Ign1Tps3Rpm8.Value : _
        r8 = Form1.Ign1Tps3Rpm9.Value : _
        r9 = Form1.Ign1Tps3Rpm10.Value : _
        r10 = Form1.Ign1Tps3Rpm11.Value : _
        r11 = Form1.Ign1Tps3Rpm12.Value

        ' Rpm points are written as full rpm, e.g. 3500; ConvertAvrStringToEepData_pdci43 divides
        ' them by 100 when building dataArray.
        DalveLin.avrDataString = DalveLin.avrDataString & "0c: " & st & " " & r1 & " " & r2 & " " & r3 & " " & r4 & " " & r5 & " " & _
                r6 & " " & r7 & " " & r8 & " " & r9 & " " & r10 & " " & r11 & " " & "<ign Rpm #1>" & vbCrLf

        ' ign rpm #2

        st = Form1.Ign2Tps3Rpm1.Value : _
        r1 = Form1.Ign2Tps3Rpm2.Value : _
        r2 = Form1.Ign2Tps3Rpm3.Value : _
        r3 = Form1.Ign2Tps3Rpm4.Value : _
        r4 = Form1.Ign2Tps3Rpm5.Value : _
        r5 = Form1.Ign2Tps3Rpm6.Value : _
        r6 = Form1.Ign2Tps3Rpm7.Value : _
        r7 = Form1.Ign2Tps3Rpm8.Value : _
        r8 = Form1.Ign2Tps3Rpm9.Value : _
        r9 = Form1.Ign2Tps3Rpm10.Value : _
        r10 = Form1.Ign2Tps3Rpm11.Value : _
        r11 = Form1.Ign2Tps3Rpm12.Value

        DalveLin.avrDataString = DalveLin.avrDataString & "0d: " & st & " " & r1 & " " & r2 & " " & r3 & " " & r4 & " " & r5 & " " & _
                r6 & " " & r7 & " " & r8 & " " & r9 & " " & r10 & " " & r11 & " " & "<ign rev #2>" & vbCrLf

        ' Both point counts go on the single 0e line, read back with value indexes 0 and 1.
        st = Form1.IgnMap1Points.Value : _
        r1 = Form1.IgnMap2Points.Value
        DalveLin.avrDataString = DalveLin.avrDataString & "0e: " & st & " " & r1 & " " & "<nr ign points>" & vbCrLf

        st = Form1.ShiftLight.Value & " <shift light>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "0f: " & st

        ' The check box is written as 0 or 1 so that CByte in ConvertAvrStringToEepData_pdci43 and
        ' the Boolean conversion in ShowDataString_pdci43 can both read it.
        st = 0
        If Form1.IgnMapSw.Checked Then st = 1
        DalveLin.avrDataString = DalveLin.avrDataString & "10: " & st & " " & "<ign sw>" & vbCrLf

        st = (Form1.Advance.Value * 10 / 10) & " <advance>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "11: " & st

        st = (Form1.Advance1.Value * 10 / 10) & " <advance 1>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "12: " & st

        st = (Form1.Advance2.Value * 10 / 10) & " <advance 2>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "13: " & st

        st = (Form1.Advance3.Value * 10 / 10) & " <advance 3>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "14: " & st

        st = (Form1.Advance4.Value * 10 / 10) & " <advance 4>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "15: " & st

        ' Same 0/1 encoding for the stop switch mode.
        st = 0
        If Form1.HighLevelStop.Checked Then st = 1
        DalveLin.avrDataString = DalveLin.avrDataString & "16: " & st & " " & "<stop sw mode>" & vbCrLf

        ' Tags 17 and 18 come last; ShowDataString_pdci43 treats a failure on only these two as
        ' recoverable and supplies defaults.
        st = Form1.RevWithoutIgn.Value & " <revs without ignition>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "17: " & st

        st = Form1.MinStartRpm.Value & " <minimum starting rpm>" & vbCrLf
        DalveLin.avrDataString = DalveLin.avrDataString & "18: " & st
    End Sub
#End Region

#Region " Sub ConvertAvrStringToEepData_pdci43 "
    ''' <summary>
    ''' Parses a tagged text block into dataArray using a fixed layout of 130 bytes. Multi-byte
    ''' values are written low byte first. Bytes with no tag in the text get constants.
    ''' </summary>
    Public Sub ConvertAvrStringToEepData_pdci43(ByRef dataString As String)
        Dim length As UInt32
        Dim position As UInt32
        Dim value As Integer
        Dim d1, d2, d3, d4, d5, d6 As Byte

        ' The data version is taken as two two-character pieces, each parsed as a decimal byte, so
        ' "0102" gives bytes 1 and 2; no length lookup is used here.
        position = GetDataPosition(dataString, "04:", 0)
        dataArray(0) = CByte(dataString.Substring(position, 2))
        dataArray(1) = CByte(dataString.Substring(position + 2, 2))

        position = GetDataPosition(dataString, "05:", 0)
        length = GetDataLength(dataString, position)
        ' Assigning value * 10 to an Integer rounds to the nearest whole number, so 12.5 becomes
        ' 125.
        value = CDbl(dataString.Substring(position, length)) * 10
        ' 125 is stored as low byte 125 and high byte 0. A negative value keeps its two's
        ' complement bytes: -5 gives -50, stored as 206 and 255.
        dataArray(2) = value And &HFF
        dataArray(3) = (value And &HFF00) >> 8

        position = GetDataPosition(dataString, "06:", 0)
        length = GetDataLength(dataString, position)
        ' Rev limit is stored in hundreds, so 12000 becomes 120.
        dataArray(4) = CDbl(dataString.Substring(position, length)) / 100

        position = GetDataPosition(dataString, "07:", 0)
        length = GetDataLength(dataString, position)
        ' Delay compensation, pulses per rev and setting number are parsed directly as bytes with
        ' no scaling.
        dataArray(5) = CByte(dataString.Substring(position, length))

        position = GetDataPosition(dataString, "08:", 0)
        length = GetDataLength(dataString, position)
        dataArray(6) = CByte(dataString.Substring(position, length))

        position = GetDataPosition(dataString, "09:", 0)
        length = GetDataLength(dataString, position)
        dataArray(7) = CByte(dataString.Substring(position, length))

        ' Bytes 8 to 31 are twelve two-byte slots filled with the constant pair &HAA, &H0
        ' regardless of input; neither the text format nor ConvertAvrEepDataToString_pdci43 reads
        ' them.
        For d1 = 0 To 11
            dataArray(8 + 2 * d1) = &HAA
            dataArray(9 + 2 * d1) = &H0
        Next

        ' Angle table 1 occupies bytes 32 to 55: two bytes per value, in tenths, low byte first.
        ' For example, d2 = 11 writes bytes 54 and 55.
        For d2 = 0 To 11
            position = GetDataPosition(dataString, "0a:", d2)
            length = GetDataLength(dataString, position)
            value = CDbl(dataString.Substring(position, length)) * 10
            dataArray(32 + 2 * d2) = value And &HFF
            dataArray(33 + 2 * d2) = (value And &HFF00) >> 8
        Next

        ' Angle table 2 follows directly at bytes 56 to 79 with the same encoding.
        For d3 = 0 To 11
            position = GetDataPosition(dataString, "0b:", d3)
            length = GetDataLength(dataString, position)
            value = CDbl(dataString.Substring(position, length)) * 10
            dataArray(56 + 2 * d3) = value And &HFF
            dataArray(57 + 2 * d3) = (value And &HFF00) >> 8
        Next

        ' Bytes 80 to 91 get the fixed sequence 20, 30, up to 130 (20 + 10 * 11), independent of
        ' the text.
        For d4 = 0 To 11
            dataArray(80 + d4) = 20 + 10 * d4
        Next

        ' Rpm table 1 is stored one byte per point in hundreds at bytes 92 to 103, so 3500 becomes
        ' 35.
        For d5 = 0 To 11
            position = GetDataPosition(dataString, "0c:", d5)
            length = GetDataLength(dataString, position)
            dataArray(92 + d5) = CDbl(dataString.Substring(position, length)) / 100
        Next

        ' Rpm table 2 follows at bytes 104 to 115 with the same scaling.
        For d6 = 0 To 11
            position = GetDataPosition(dataString, "0d:", d6)
            length = GetDataLength(dataString, position)
            dataArray(104 + d6) = CDbl(dataString.Substring(position, length)) / 100
        Next

        ' Byte 116 is always set to 5; no tag supplies it.
        dataArray(116) = 5
        position = GetDataPosition(dataString, "0e:", 0)
        length = GetDataLength(dataString, position)
        ' The two point counts from the 0e line go to bytes 117 and 118.
        dataArray(117) = CByte(dataString.Substring(position, length))

        position = GetDataPosition(dataString, "0e:", 1)
        length = GetDataLength(dataString, position)

        dataArray(118) = CByte(dataString.Substring(position, length))

        position = GetDataPosition(dataString, "0f:", 0)
        length = GetDataLength(dataString, position)
        ' Shift light is stored in hundreds, like the rev limit.
        dataArray(119) = CDbl(dataString.Substring(position, length)) / 100

        position = GetDataPosition(dataString, "10:", 0)
        length = GetDataLength(dataString, position)
        ' The ignition switch flag is expected as 0 or 1 text, as CollectData_pdci43 writes it.
        dataArray(120) = CByte(dataString.Substring(position, length))

        position = GetDataPosition(dataString, "11:", 0)
        length = GetDataLength(dataString, position)
        ' The advance is scaled to tenths and only its low byte is kept: -2.5 gives -25, stored as
        ' 231. ConvertAvrEepDataToString_pdci43 decodes it as signed.
        value = (CDbl(dataString.Substring(position, length)) * 10) And &HFF
        dataArray(121) = value

        position = GetDataPosition(dataString, "12:", 0)
        length = GetDataLength(dataString, position)
        value = (CDbl(dataString.Substring(position, length)) * 10) And &HFF
        dataArray(122) = value

        position = GetDataPosition(dataString, "13:", 0)
        length = GetDataLength(dataString, position)
        value = (CDbl(dataString.Substring(position, length)) * 10) And &HFF
        dataArray(123) = value

        position = GetDataPosition(dataString, "14:", 0)
        length = GetDataLength(dataString, position)
        value = (CDbl(dataString.Substring(position, length)) * 10) And &HFF
        dataArray(124) = value

        position = GetDataPosition(dataString, "15:", 0)
        length = GetDataLength(dataString, position)
        value = (CDbl(dataString.Substring(position, length)) * 10) And &HFF
        dataArray(125) = value

        position = GetDataPosition(dataString, "16:", 0)
        length = GetDataLength(dataString, position)
        ' Stop switch mode and revs without ignition are single unscaled bytes at 126 and 127.
        dataArray(126) = CByte(dataString.Substring(position, length))

        position = GetDataPosition(dataString, "17:", 0)
        length = GetDataLength(dataString, position)
        dataArray(127) = CByte(dataString.Substring(position, length))

        position = GetDataPosition(dataString, "18:", 0)
        length = GetDataLength(dataString, position)
        ' Minimum start rpm is a whole number stored unscaled in two bytes, low first: 200 gives
        ' 200 and 0.
        value = CInt(dataString.Substring(position, length))
        dataArray(128) = value And &HFF
        dataArray(129) = (value And &HFF00) >> 8

        ' The highest index written is 129, so 130 bytes of dataArray are valid after this call.
        dataArraySize = 130
    End Sub
#End Region
End Module
