''' <summary>
''' Converts ignition settings between three forms: a packed character string, a labelled text block
''' and the byte array dataArray. The labelled text has one entry per setting, such as "05:" for
''' static angle and "0a:" to "11:" for twelve-point map rows. ConvertAvrEepDataToString turns the
''' packed string into labelled text. CollectData builds the same text from Form1 controls into
''' avrDataString, and ShowDataString copies avrDataString back into those controls.
''' ConvertAvrStringToEepData packs a labelled text into dataArray and sets dataArraySize. Every
''' reader finds values by entry label and value index, so labels and value order must match across
''' all four methods.
''' </summary>
Module pdci232_mod

  Public avrEepDataString As String
  ''' <summary>
  ''' Labelled text that CollectData fills from Form1 and ShowDataString reads back into Form1. Each
  ''' entry starts with a label such as "0a:", then space-separated values, then a bracketed
  ''' description, so writer and reader must agree on label and value order.
  ''' </summary>
  Public avrDataString As String
  ''' <summary>
  ''' Byte image built by ConvertAvrStringToEepData. The bound 2048 gives indices 0 to 2048, of
  ''' which this module writes only 0 to 235 and leaves the rest as previously set.
  ''' </summary>
  Public dataArray(2048) As Byte
  ''' <summary>
  ''' Number of leading dataArray bytes holding settings; ConvertAvrStringToEepData sets it to 236
  ''' after filling indices 0 to 235.
  ''' </summary>
  Public dataArraySize As UInt32

  ''' <summary>
  ''' Builds the labelled text from a packed string whose offsets treat each byte as two characters
  ''' and each 16-bit value as four. A character offset equals twice the matching dataArray index
  ''' minus four: the first map-1 angle is read at 60, and 60 / 2 + 2 = 32, the index
  ''' ConvertAvrStringToEepData writes it to. StringIn therefore starts at the byte stored at
  ''' dataArray(2). The last read is Substring(466, 2), so StringIn needs at least 468 characters or
  ''' Substring throws ArgumentOutOfRangeException.
  ''' </summary>
  Public Function ConvertAvrEepDataToString(ByVal StringIn As String) As String
    Dim tmpString, value As String
    ' Every name here is a String, because a VB.NET Dim with several names and one As clause types
    ' all of them, so numbers become text on assignment. They are reused for each map block below,
    ' including the rpm rows, the point counts and the power jet values.
    Dim Ign1TpsAngle1, Ign1TpsAngle2, Ign1TpsAngle3, Ign1TpsAngle4, Ign1TpsAngle5, Ign1TpsAngle6, Ign1TpsAngle7, Ign1TpsAngle8, Ign1TpsAngle9, Ign1TpsAngle10, Ign1TpsAngle11, Ign1TpsAngle12 As String
    Dim Ign2TpsAngle1, Ign2TpsAngle2, Ign2TpsAngle3, Ign2TpsAngle4, Ign2TpsAngle5, Ign2TpsAngle6, Ign2TpsAngle7, Ign2TpsAngle8, Ign2TpsAngle9, Ign2TpsAngle10, Ign2TpsAngle11, Ign2TpsAngle12 As String

    ' Entry 00 carries no value. Entries 01 to 04 come from module-level version globals rather
    ' than StringIn, so they reflect whatever those hold at call time.
    tmpString = "00: " & vbNewLine
    tmpString = tmpString & "01: " & AvrDeviceVerTxt & " <device ver>" & vbNewLine
    tmpString = tmpString & "02: " & AvrBootVer & " <boot ver>" & vbNewLine
    tmpString = tmpString & "03: " & AvrSoftwareVer & " <software ver>" & vbNewLine
    tmpString = tmpString & "04: " & AvrDataVer & " <data ver>" & vbNewLine

    ' Four characters form one 16-bit value stored in tenths; dividing by 10 gives the displayed
    ' value, so a decoded 125 becomes 12.5. ConvertAvrStringToEepData reverses this by multiplying
    ' by 10.
    value = Convert16StrToDec(StringIn.Substring(0, 4)) / 10 'static angle
    tmpString = tmpString & "05: " & value & " <static angle>" & vbNewLine

    ' Rev limit is one byte in hundreds, so a byte of 120 shows as 12000; the writer divides by
    ' 100 to get the byte back.
    value = ConvertStrToDec(StringIn.Substring(4, 2)) * 100  'revolution limit
    tmpString = tmpString & "06: " & value & " <rev limit>" & vbNewLine

    ' Delay comp is kept in tens: a stored 5 shows as 50, and ConvertAvrStringToEepData divides by
    ' 10.
    value = ConvertStrToDec(StringIn.Substring(6, 2)) * 10   'delay comp
    tmpString = tmpString & "07: " & value & " <delay comp>" & vbNewLine

    ' Pulses per revolution and the map setting number below are single bytes shown unscaled, and
    ' the writer stores them unscaled as well.
    value = ConvertStrToDec(StringIn.Substring(8, 2))   'pulses per revolution
    tmpString = tmpString & "08: " & value & " <pulse per rev>" & vbNewLine

    value = ConvertStrToDec(StringIn.Substring(10, 2))   'set ignition map setting
    tmpString = tmpString & "09: " & value & " <ign setting nr>" & vbNewLine

    'ignition map1 tps1 angle data ###############################################################################################|
    Ign1TpsAngle1 = Convert16StrToDec(StringIn.Substring(60, 4)) / 10 'ignition map 1 tps 1 angle 1
    Ign1TpsAngle2 = Convert16StrToDec(StringIn.Substring(64, 4)) / 10 'ignition map 1 tps 1 angle 2
    Ign1TpsAngle3 = Convert16StrToDec(StringIn.Substring(68, 4)) / 10 'ignition map 1 tps 1 angle 3
    Ign1TpsAngle4 = Convert16StrToDec(StringIn.Substring(72, 4)) / 10 'ignition map 1 tps 1 angle 4
    Ign1TpsAngle5 = Convert16StrToDec(StringIn.Substring(76, 4)) / 10 'ignition map 1 tps 1 angle 5
    Ign1TpsAngle6 = Convert16StrToDec(StringIn.Substring(80, 4)) / 10 'ignition map 1 tps 1 angle 6
    Ign1TpsAngle7 = Convert16StrToDec(StringIn.Substring(84, 4)) / 10 'ignition map 1 tps 1 angle 7
    Ign1TpsAngle8 = Convert16StrToDec(StringIn.Substring(88, 4)) / 10 'ignition map 1 tps 1 angle 8
    Ign1TpsAngle9 = Convert16StrToDec(StringIn.Substring(92, 4)) / 10 'ignition map 1 tps 1 angle 9
    Ign1TpsAngle10 = Convert16StrToDec(StringIn.Substring(96, 4)) / 10 'ignition map 1 tps 1 angle 10
    Ign1TpsAngle11 = Convert16StrToDec(StringIn.Substring(100, 4)) / 10 'ignition map 1 tps 1 angle 11
    Ign1TpsAngle12 = Convert16StrToDec(StringIn.Substring(104, 4)) / 10 'ignition map 1 tps 1 angle 12

    ' The twelve 0a values come from offsets 60 to 107 in four-character steps. Offsets 12 to 59
    ' are never read; they match dataArray 8 to 31, which the writer fills with fixed filler words
    ' rather than settings. ShowDataString and ConvertAvrStringToEepData pick these values by
    ' their position in the entry, index 0 to 11.
    tmpString = tmpString & "0a: " & Ign1TpsAngle1 & " " & Ign1TpsAngle2 & " " & Ign1TpsAngle3 & " " _
    & Ign1TpsAngle4 & " " & Ign1TpsAngle5 & " " & Ign1TpsAngle6 & " " & Ign1TpsAngle7 _
    & " " & Ign1TpsAngle8 & " " & Ign1TpsAngle9 & " " & Ign1TpsAngle10 & " " _
    & Ign1TpsAngle11 & " " & Ign1TpsAngle12 & " <ign angle #1 channel 1>" & vbNewLine

    'ignition map2 tps1 angle data ###############################################################################################|
    Ign2TpsAngle1 = Convert16StrToDec(StringIn.Substring(108, 4)) / 10 'ignition map 2 tps 1 angle 1
    Ign2TpsAngle2 = Convert16StrToDec(StringIn.Substring(112, 4)) / 10 'ignition map 2 tps 1 angle 2
    Ign2TpsAngle3 = Convert16StrToDec(StringIn.Substring(116, 4)) / 10 'ignition map 2 tps 1 angle 3
    Ign2TpsAngle4 = Convert16StrToDec(StringIn.Substring(120, 4)) / 10 'ignition map 2 tps 1 angle 4
    Ign2TpsAngle5 = Convert16StrToDec(StringIn.Substring(124, 4)) / 10 'ignition map 2 tps 1 angle 5
    Ign2TpsAngle6 = Convert16StrToDec(StringIn.Substring(128, 4)) / 10 'ignition map 2 tps 1 angle 6
    Ign2TpsAngle7 = Convert16StrToDec(StringIn.Substring(132, 4)) / 10 'ignition map 2 tps 1 angle 7
    Ign2TpsAngle8 = Convert16StrToDec(StringIn.Substring(136, 4)) / 10 'ignition map 2 tps 1 angle 8
    Ign2TpsAngle9 = Convert16StrToDec(StringIn.Substring(140, 4)) / 10 'ignition map 2 tps 1 angle 9
    Ign2TpsAngle10 = Convert16StrToDec(StringIn.Substring(144, 4)) / 10 'ignition map 2 tps 1 angle 10
    Ign2TpsAngle11 = Convert16StrToDec(StringIn.Substring(148, 4)) / 10 'ignition map 2 tps 1 angle 11
    Ign2TpsAngle12 = Convert16StrToDec(StringIn.Substring(152, 4)) / 10 'ignition map 2 tps 1 angle 12

    ' Map 2 angles follow directly at offsets 108 to 155, matching dataArray 56 to 79. Offsets 156
    ' to 203 are skipped, matching the second filler block at dataArray 80 to 103.
    tmpString = tmpString & "0b: " & Ign2TpsAngle1 & " " & Ign2TpsAngle2 & " " & Ign2TpsAngle3 & " " _
    & Ign2TpsAngle4 & " " & Ign2TpsAngle5 & " " & Ign2TpsAngle6 & " " & Ign2TpsAngle7 _
    & " " & Ign2TpsAngle8 & " " & Ign2TpsAngle9 & " " & Ign2TpsAngle10 & " " _
    & Ign2TpsAngle11 & " " & Ign2TpsAngle12 & " <ign angle #2 channel 1>" & vbNewLine

    'ignition map1 tps2 angle data #################################################################################################|

    Ign1TpsAngle1 = Convert16StrToDec(StringIn.Substring(204, 4)) / 10 'ignition map 1 tps 2 angle 1
    Ign1TpsAngle2 = Convert16StrToDec(StringIn.Substring(208, 4)) / 10 'ignition map 1 tps 2 angle 2
    Ign1TpsAngle3 = Convert16StrToDec(StringIn.Substring(212, 4)) / 10 'ignition map 1 tps 2 angle 3
    Ign1TpsAngle4 = Convert16StrToDec(StringIn.Substring(216, 4)) / 10 'ignition map 1 tps 2 angle 4
    Ign1TpsAngle5 = Convert16StrToDec(StringIn.Substring(220, 4)) / 10 'ignition map 1 tps 2 angle 5
    Ign1TpsAngle6 = Convert16StrToDec(StringIn.Substring(224, 4)) / 10 'ignition map 1 tps 2 angle 6
    Ign1TpsAngle7 = Convert16StrToDec(StringIn.Substring(228, 4)) / 10 'ignition map 1 tps 2 angle 7
    Ign1TpsAngle8 = Convert16StrToDec(StringIn.Substring(232, 4)) / 10 'ignition map 1 tps 2 angle 8
    Ign1TpsAngle9 = Convert16StrToDec(StringIn.Substring(236, 4)) / 10 'ignition map 1 tps 2 angle 9
    Ign1TpsAngle10 = Convert16StrToDec(StringIn.Substring(240, 4)) / 10 'ignition map 1 tps 2 angle 10
    Ign1TpsAngle11 = Convert16StrToDec(StringIn.Substring(244, 4)) / 10 'ignition map 1 tps 2 angle 11
    Ign1TpsAngle12 = Convert16StrToDec(StringIn.Substring(248, 4)) / 10 'ignition map 1 tps 2 angle 12

    ' After the skipped block, the 0c row reads offsets 204 to 251 (dataArray 104 to 127), and the
    ' 0d row continues at 252 without a gap.
    tmpString = tmpString & "0c: " & Ign1TpsAngle1 & " " & Ign1TpsAngle2 & " " & Ign1TpsAngle3 & " " _
    & Ign1TpsAngle4 & " " & Ign1TpsAngle5 & " " & Ign1TpsAngle6 & " " & Ign1TpsAngle7 _
    & " " & Ign1TpsAngle8 & " " & Ign1TpsAngle9 & " " & Ign1TpsAngle10 & " " _
    & Ign1TpsAngle11 & " " & Ign1TpsAngle12 & " <ign angle #1 channel 2>" & vbNewLine

    '#### map 2 tps 2
    Ign2TpsAngle1 = Convert16StrToDec(StringIn.Substring(252, 4)) / 10 'ignition map 2 tps 2 angle 1
    Ign2TpsAngle2 = Convert16StrToDec(StringIn.Substring(256, 4)) / 10 'ignition map 2 tps 2 angle 2
    Ign2TpsAngle3 = Convert16StrToDec(StringIn.Substring(260, 4)) / 10 'ignition map 2 tps 2 angle 3
    Ign2TpsAngle4 = Convert16StrToDec(StringIn.Substring(264, 4)) / 10 'ignition map 2 tps 2 angle 4
    Ign2TpsAngle5 = Convert16StrToDec(StringIn.Substring(268, 4)) / 10 'ignition map 2 tps 2 angle 5
    Ign2TpsAngle6 = Convert16StrToDec(StringIn.Substring(272, 4)) / 10 'ignition map 2 tps 2 angle 6
    Ign2TpsAngle7 = Convert16StrToDec(StringIn.Substring(276, 4)) / 10 'ignition map 2 tps 2 angle 7
    Ign2TpsAngle8 = Convert16StrToDec(StringIn.Substring(280, 4)) / 10 'ignition map 2 tps 2 angle 8
    Ign2TpsAngle9 = Convert16StrToDec(StringIn.Substring(284, 4)) / 10 'ignition map 2 tps 2 angle 9
    Ign2TpsAngle10 = Convert16StrToDec(StringIn.Substring(288, 4)) / 10 'ignition map 2 tps 2 angle 10
    Ign2TpsAngle11 = Convert16StrToDec(StringIn.Substring(292, 4)) / 10 'ignition map 2 tps 2 angle 11
    Ign2TpsAngle12 = Convert16StrToDec(StringIn.Substring(296, 4)) / 10 'ignition map 2 tps 2 angle 12

    ' Offsets 300 to 323 are not read. They correspond to dataArray 152 to 163, which the writer
    ' fills with a fixed sequence instead of parsed values.
    tmpString = tmpString & "0d: " & Ign2TpsAngle1 & " " & Ign2TpsAngle2 & " " & Ign2TpsAngle3 & " " _
    & Ign2TpsAngle4 & " " & Ign2TpsAngle5 & " " & Ign2TpsAngle6 & " " & Ign2TpsAngle7 _
    & " " & Ign2TpsAngle8 & " " & Ign2TpsAngle9 & " " & Ign2TpsAngle10 & " " _
    & Ign2TpsAngle11 & " " & Ign2TpsAngle12 & " <ign angle #2 channel 2>" & vbNewLine

    '### ignition map1 tps1 rpm #######################
    Ign1TpsAngle1 = ConvertStrToDec(StringIn.Substring(324, 2))
    Ign1TpsAngle2 = ConvertStrToDec(StringIn.Substring(326, 2))
    Ign1TpsAngle3 = ConvertStrToDec(StringIn.Substring(328, 2))
    Ign1TpsAngle4 = ConvertStrToDec(StringIn.Substring(330, 2))
    Ign1TpsAngle5 = ConvertStrToDec(StringIn.Substring(332, 2))
    Ign1TpsAngle6 = ConvertStrToDec(StringIn.Substring(334, 2))
    Ign1TpsAngle7 = ConvertStrToDec(StringIn.Substring(336, 2))
    Ign1TpsAngle8 = ConvertStrToDec(StringIn.Substring(338, 2))
    Ign1TpsAngle9 = ConvertStrToDec(StringIn.Substring(340, 2))
    Ign1TpsAngle10 = ConvertStrToDec(StringIn.Substring(342, 2))
    Ign1TpsAngle11 = ConvertStrToDec(StringIn.Substring(344, 2))
    Ign1TpsAngle12 = ConvertStrToDec(StringIn.Substring(346, 2))

    ' Rpm points are single bytes in hundreds, but here the scaling is done by appending the text
    ' "00" instead of multiplying. A byte of 35 shows as 3500, and a byte of 0 shows as "000",
    ' which still reads back as 0 when the writer divides by 100.
    tmpString = tmpString & "0e: " & Ign1TpsAngle1 & "00 " & Ign1TpsAngle2 & "00 " & Ign1TpsAngle3 _
    & "00 " & Ign1TpsAngle4 & "00 " & Ign1TpsAngle5 & "00 " & Ign1TpsAngle6 & "00 " _
    & Ign1TpsAngle7 & "00 " & Ign1TpsAngle8 & "00 " & Ign1TpsAngle9 & "00 " _
    & Ign1TpsAngle10 & "00 " & Ign1TpsAngle11 & "00 " & Ign1TpsAngle12 & "00 <ign rev #1 channel 1>" & vbNewLine

    '### ignition map2 tps1 rpm #######################
    Ign2TpsAngle1 = ConvertStrToDec(StringIn.Substring(348, 2))
    Ign2TpsAngle2 = ConvertStrToDec(StringIn.Substring(350, 2))
    Ign2TpsAngle3 = ConvertStrToDec(StringIn.Substring(352, 2))
    Ign2TpsAngle4 = ConvertStrToDec(StringIn.Substring(354, 2))
    Ign2TpsAngle5 = ConvertStrToDec(StringIn.Substring(356, 2))
    Ign2TpsAngle6 = ConvertStrToDec(StringIn.Substring(358, 2))
    Ign2TpsAngle7 = ConvertStrToDec(StringIn.Substring(360, 2))
    Ign2TpsAngle8 = ConvertStrToDec(StringIn.Substring(362, 2))
    Ign2TpsAngle9 = ConvertStrToDec(StringIn.Substring(364, 2))
    Ign2TpsAngle10 = ConvertStrToDec(StringIn.Substring(366, 2))
    Ign2TpsAngle11 = ConvertStrToDec(StringIn.Substring(368, 2))
    Ign2TpsAngle12 = ConvertStrToDec(StringIn.Substring(370, 2))

    ' Map 2 channel 1 rpm points sit at offsets 348 to 371, directly after map 1's (dataArray 176
    ' to 187), and use the same "00" text scaling.
    tmpString = tmpString & "0f: " & Ign2TpsAngle1 & "00 " & Ign2TpsAngle2 & "00 " & Ign2TpsAngle3 _
    & "00 " & Ign2TpsAngle4 & "00 " & Ign2TpsAngle5 & "00 " & Ign2TpsAngle6 & "00 " _
    & Ign2TpsAngle7 & "00 " & Ign2TpsAngle8 & "00 " & Ign2TpsAngle9 & "00 " _
    & Ign2TpsAngle10 & "00 " & Ign2TpsAngle11 & "00 " & Ign2TpsAngle12 & "00 <ign rev #2 channel 1>" & vbNewLine

    '### ignition map1 tps2 rpm #######################
    Ign1TpsAngle1 = ConvertStrToDec(StringIn.Substring(396, 2))
    Ign1TpsAngle2 = ConvertStrToDec(StringIn.Substring(398, 2))
    Ign1TpsAngle3 = ConvertStrToDec(StringIn.Substring(400, 2))
    Ign1TpsAngle4 = ConvertStrToDec(StringIn.Substring(402, 2))
    Ign1TpsAngle5 = ConvertStrToDec(StringIn.Substring(404, 2))
    Ign1TpsAngle6 = ConvertStrToDec(StringIn.Substring(406, 2))
    Ign1TpsAngle7 = ConvertStrToDec(StringIn.Substring(408, 2))
    Ign1TpsAngle8 = ConvertStrToDec(StringIn.Substring(410, 2))
    Ign1TpsAngle9 = ConvertStrToDec(StringIn.Substring(412, 2))
    Ign1TpsAngle10 = ConvertStrToDec(StringIn.Substring(414, 2))
    Ign1TpsAngle11 = ConvertStrToDec(StringIn.Substring(416, 2))
    Ign1TpsAngle12 = ConvertStrToDec(StringIn.Substring(418, 2))

    ' Offsets 372 to 395 are skipped, mirroring the fixed sequence written at dataArray 188 to
    ' 199. The 10 and 11 rows then read offsets 396 to 443 (dataArray 200 to 223).
    tmpString = tmpString & "10: " & Ign1TpsAngle1 & "00 " & Ign1TpsAngle2 & "00 " & Ign1TpsAngle3 & "00 " _
    & Ign1TpsAngle4 & "00 " & Ign1TpsAngle5 & "00 " & Ign1TpsAngle6 & "00 " & Ign1TpsAngle7 & "00 " _
    & Ign1TpsAngle8 & "00 " & Ign1TpsAngle9 & "00 " & Ign1TpsAngle10 & "00 " _
    & Ign1TpsAngle11 & "00 " & Ign1TpsAngle12 & "00 <ign rev #1 channel 2>" & vbNewLine

    '### ignition map2 tps2 rpm #######################
    Ign2TpsAngle1 = ConvertStrToDec(StringIn.Substring(420, 2))
    Ign2TpsAngle2 = ConvertStrToDec(StringIn.Substring(422, 2))
    Ign2TpsAngle3 = ConvertStrToDec(StringIn.Substring(424, 2))
    Ign2TpsAngle4 = ConvertStrToDec(StringIn.Substring(426, 2))
    Ign2TpsAngle5 = ConvertStrToDec(StringIn.Substring(428, 2))
    Ign2TpsAngle6 = ConvertStrToDec(StringIn.Substring(430, 2))
    Ign2TpsAngle7 = ConvertStrToDec(StringIn.Substring(432, 2))
    Ign2TpsAngle8 = ConvertStrToDec(StringIn.Substring(434, 2))
    Ign2TpsAngle9 = ConvertStrToDec(StringIn.Substring(436, 2))
    Ign2TpsAngle10 = ConvertStrToDec(StringIn.Substring(438, 2))
    Ign2TpsAngle11 = ConvertStrToDec(StringIn.Substring(440, 2))
    Ign2TpsAngle12 = ConvertStrToDec(StringIn.Substring(442, 2))

    tmpString = tmpString & "11: " & Ign2TpsAngle1 & "00 " & Ign2TpsAngle2 & "00 " & Ign2TpsAngle3 & "00 " _
    & Ign2TpsAngle4 & "00 " & Ign2TpsAngle5 & "00 " & Ign2TpsAngle6 & "00 " & Ign2TpsAngle7 & "00 " _
    & Ign2TpsAngle8 & "00 " & Ign2TpsAngle9 & "00 " & Ign2TpsAngle10 & "00 " _
    & Ign2TpsAngle11 & "00 " & Ign2TpsAngle12 & "00 <ign rev #2 channel 2>" & vbNewLine


    'add nr ignition map1 rpm points ###################|
    Ign1TpsAngle1 = ConvertStrToDec(StringIn.Substring(446, 2))
    'add nr ignition map2 rpm points ###################|
    Ign1TpsAngle2 = ConvertStrToDec(StringIn.Substring(448, 2))
    ' Both point counts go into the one "12:" entry, map 1 from offset 446 and then map 2 from
    ' 448. Offsets 444 and 445 are skipped, matching the fixed 5 at dataArray(224). Readers take
    ' value index 0 and 1 of this entry.
    tmpString = tmpString & "12: " & Ign1TpsAngle1 & " " & Ign1TpsAngle2 & " <nr ign points>" & vbNewLine

    'shift light #####################################
    value = ConvertStrToDec(StringIn.Substring(450, 2)) * 100
    ' Shift light uses numeric scaling by 100, so unlike the rpm rows a stored 0 shows as "0".
    tmpString = tmpString & "13: " & value & " <shift light>" & vbNewLine

    'Kill time
    value = ConvertStrToDec(StringIn.Substring(452, 2))
    ' Kill time, smart shift and the ign switch flag are single unscaled bytes. ShowDataString
    ' feeds the last two straight into checkbox Checked properties, where 0 becomes False and any
    ' other number becomes True.
    tmpString = tmpString & "14: " & value & " <kill time>" & vbNewLine

    'smart shift
    value = ConvertStrToDec(StringIn.Substring(454, 2))
    tmpString = tmpString & "15: " & value & " <smart shift>" & vbNewLine

    'ign map choice via switch
    value = ConvertStrToDec(StringIn.Substring(456, 2))
    tmpString = tmpString & "16: " & value & " <ign sw>" & vbNewLine

    'Advance
    value = ConvertStrToSignedDec(StringIn.Substring(458, 2)) / 10
    ' The advance fields are read as signed values in tenths, so they can be negative. The writer
    ' stores value times 10 masked to its low eight bits, so -1.5 is stored as -15 And &HFF = 241.
    tmpString = tmpString & "17: " & value & " <advance>" & vbNewLine

    'Advance 1
    value = ConvertStrToSignedDec(StringIn.Substring(460, 2)) / 10
    tmpString = tmpString & "18: " & value & " <advance 1>" & vbNewLine

    'Advance 2
    value = ConvertStrToSignedDec(StringIn.Substring(462, 2)) / 10
    tmpString = tmpString & "19: " & value & " <advance 2>" & vbNewLine

    'Powerjet
    Ign1TpsAngle1 = ConvertStrToDec(StringIn.Substring(464, 2)) * 100
    ' Power jet on and off rpm share the "1a:" entry, each a byte in hundreds. Index 0 is on and
    ' index 1 is off, both in ShowDataString and in the writer.
    Ign1TpsAngle2 = ConvertStrToDec(StringIn.Substring(466, 2)) * 100
    tmpString = tmpString & "1a: " & Ign1TpsAngle1 & " " & Ign1TpsAngle2 & " <power jet>" & vbNewLine

    ' Only returns the text and changes no module field. The caller must store it in avrDataString
    ' before ShowDataString can display it.
    Return tmpString

  End Function

  ''' <summary>
  ''' Copies every setting in avrDataString into its Form1 control. Each value is located by
  ''' GetDataPosition from the entry label and a zero-based value index, and GetDataLength gives the
  ''' character count from that position for Substring to cut out. The text goes in as-is, so
  ''' controls receive the scaled forms of the labelled text, such as 3500 for rpm or 12.5 for an
  ''' angle.
  ''' </summary>
  Public Sub ShowDataString()
    Dim pointer As UInt32
    Dim value As UInt32
    Dim a, b, c, d, e, f, g, h As Byte
    ' dataError is a shared flag, cleared here and checked at the end. This means one message box
    ' reports any error flagged while these fields are read, rather than one box per field.
    dataError = 0

    ' Single-value entries use index 0, the first value after the label.
    pointer = GetDataPosition(avrDataString, "05:", 0)
    value = GetDataLength(avrDataString, pointer)
    Form1.StaticAngle.Text = avrDataString.Substring(pointer, value)
    pointer = GetDataPosition(avrDataString, "06:", 0)
    value = GetDataLength(avrDataString, pointer)
    Form1.RevLimit.Text = avrDataString.Substring(pointer, value)
    pointer = GetDataPosition(avrDataString, "07:", 0)
    value = GetDataLength(avrDataString, pointer)
    Form1.DelayComp.Text = avrDataString.Substring(pointer, value)
    pointer = GetDataPosition(avrDataString, "08:", 0)
    value = GetDataLength(avrDataString, pointer)
    Form1.PulsesPerRev.Text = avrDataString.Substring(pointer, value)
    pointer = GetDataPosition(avrDataString, "09:", 0)
    value = GetDataLength(avrDataString, pointer)
    Form1.IgnMap.Text = avrDataString.Substring(pointer, value)

    'Ignition map 1 TPS 1 angle data ############################
    For a = 0 To 11
      ' The loop counter is the value index within the 0a entry, and the If chain sends index 0 to
      ' 11 to the matching control, one lookup and one assignment per pass. The same pattern
      ' repeats for 0b to 11 below, each with its own Byte counter.
      pointer = GetDataPosition(avrDataString, "0a:", a)
      value = GetDataLength(avrDataString, pointer)
      If a = 0 Then Form1.Ign1Tps1Angle1.Text = avrDataString.Substring(pointer, value)
      If a = 1 Then Form1.Ign1Tps1Angle2.Text = avrDataString.Substring(pointer, value)
      If a = 2 Then Form1.Ign1Tps1Angle3.Text = avrDataString.Substring(pointer, value)
      If a = 3 Then Form1.Ign1Tps1Angle4.Text = avrDataString.Substring(pointer, value)
      If a = 4 Then Form1.Ign1Tps1Angle5.Text = avrDataString.Substring(pointer, value)
      If a = 5 Then Form1.Ign1Tps1Angle6.Text = avrDataString.Substring(pointer, value)
      If a = 6 Then Form1.Ign1Tps1Angle7.Text = avrDataString.Substring(pointer, value)
      If a = 7 Then Form1.Ign1Tps1Angle8.Text = avrDataString.Substring(pointer, value)
      If a = 8 Then Form1.Ign1Tps1Angle9.Text = avrDataString.Substring(pointer, value)
      If a = 9 Then Form1.Ign1Tps1Angle10.Text = avrDataString.Substring(pointer, value)
      If a = 10 Then Form1.Ign1Tps1Angle11.Text = avrDataString.Substring(pointer, value)
      If a = 11 Then Form1.Ign1Tps1Angle12.Text = avrDataString.Substring(pointer, value)
    Next

    'Ignition map 2 TPS 1 angle data ############################
    For b = 0 To 11
      pointer = GetDataPosition(avrDataString, "0b:", b)
      value = GetDataLength(avrDataString, pointer)
      If b = 0 Then Form1.Ign2Tps1Angle1.Text = avrDataString.Substring(pointer, value)
      If b = 1 Then Form1.Ign2Tps1Angle2.Text = avrDataString.Substring(pointer, value)
      If b = 2 Then Form1.Ign2Tps1Angle3.Text = avrDataString.Substring(pointer, value)
      If b = 3 Then Form1.Ign2Tps1Angle4.Text = avrDataString.Substring(pointer, value)
      If b = 4 Then Form1.Ign2Tps1Angle5.Text = avrDataString.Substring(pointer, value)
      If b = 5 Then Form1.Ign2Tps1Angle6.Text = avrDataString.Substring(pointer, value)
      If b = 6 Then Form1.Ign2Tps1Angle7.Text = avrDataString.Substring(pointer, value)
      If b = 7 Then Form1.Ign2Tps1Angle8.Text = avrDataString.Substring(pointer, value)
      If b = 8 Then Form1.Ign2Tps1Angle9.Text = avrDataString.Substring(pointer, value)
      If b = 9 Then Form1.Ign2Tps1Angle10.Text = avrDataString.Substring(pointer, value)
      If b = 10 Then Form1.Ign2Tps1Angle11.Text = avrDataString.Substring(pointer, value)
      If b = 11 Then Form1.Ign2Tps1Angle12.Text = avrDataString.Substring(pointer, value)
    Next

    'Ignition map 1 TPS 2 angle data ############################
    For c = 0 To 11
      pointer = GetDataPosition(avrDataString, "0c:", c)
      value = GetDataLength(avrDataString, pointer)
      If c = 0 Then Form1.Ign1Tps2Angle1.Text = avrDataString.Substring(pointer, value)
      If c = 1 Then Form1.Ign1Tps2Angle2.Text = avrDataString.Substring(pointer, value)
      If c = 2 Then Form1.Ign1Tps2Angle3.Text = avrDataString.Substring(pointer, value)
      If c = 3 Then Form1.Ign1Tps2Angle4.Text = avrDataString.Substring(pointer, value)
      If c = 4 Then Form1.Ign1Tps2Angle5.Text = avrDataString.Substring(pointer, value)
      If c = 5 Then Form1.Ign1Tps2Angle6.Text = avrDataString.Substring(pointer, value)
      If c = 6 Then Form1.Ign1Tps2Angle7.Text = avrDataString.Substring(pointer, value)
      If c = 7 Then Form1.Ign1Tps2Angle8.Text = avrDataString.Substring(pointer, value)
      If c = 8 Then Form1.Ign1Tps2Angle9.Text = avrDataString.Substring(pointer, value)
      If c = 9 Then Form1.Ign1Tps2Angle10.Text = avrDataString.Substring(pointer, value)
      If c = 10 Then Form1.Ign1Tps2Angle11.Text = avrDataString.Substring(pointer, value)
      If c = 11 Then Form1.Ign1Tps2Angle12.Text = avrDataString.Substring(pointer, value)
    Next

    'Ignition map 2 TPS 2 angle data ############################
    For d = 0 To 11
      pointer = GetDataPosition(avrDataString, "0d:", d)
      value = GetDataLength(avrDataString, pointer)
      If d = 0 Then Form1.Ign2Tps2Angle1.Text = avrDataString.Substring(pointer, value)
      If d = 1 Then Form1.Ign2Tps2Angle2.Text = avrDataString.Substring(pointer, value)
      If d = 2 Then Form1.Ign2Tps2Angle3.Text = avrDataString.Substring(pointer, value)
      If d = 3 Then Form1.Ign2Tps2Angle4.Text = avrDataString.Substring(pointer, value)
      If d = 4 Then Form1.Ign2Tps2Angle5.Text = avrDataString.Substring(pointer, value)
      If d = 5 Then Form1.Ign2Tps2Angle6.Text = avrDataString.Substring(pointer, value)
      If d = 6 Then Form1.Ign2Tps2Angle7.Text = avrDataString.Substring(pointer, value)
      If d = 7 Then Form1.Ign2Tps2Angle8.Text = avrDataString.Substring(pointer, value)
      If d = 8 Then Form1.Ign2Tps2Angle9.Text = avrDataString.Substring(pointer, value)
      If d = 9 Then Form1.Ign2Tps2Angle10.Text = avrDataString.Substring(pointer, value)
      If d = 10 Then Form1.Ign2Tps2Angle11.Text = avrDataString.Substring(pointer, value)
      If d = 11 Then Form1.Ign2Tps2Angle12.Text = avrDataString.Substring(pointer, value)
    Next

    'Ignition map 1 TPS 1 RPM data ############################
    For e = 0 To 11
      ' Rpm rows hold full text such as 3500, so the Rpm controls receive full rpm values, which
      ' CollectData later writes back unchanged.
      pointer = GetDataPosition(avrDataString, "0e:", e)
      value = GetDataLength(avrDataString, pointer)
      If e = 0 Then Form1.Ign1Tps1Rpm1.Text = avrDataString.Substring(pointer, value)
      If e = 1 Then Form1.Ign1Tps1Rpm2.Text = avrDataString.Substring(pointer, value)
      If e = 2 Then Form1.Ign1Tps1Rpm3.Text = avrDataString.Substring(pointer, value)
      If e = 3 Then Form1.Ign1Tps1Rpm4.Text = avrDataString.Substring(pointer, value)
      If e = 4 Then Form1.Ign1Tps1Rpm5.Text = avrDataString.Substring(pointer, value)
      If e = 5 Then Form1.Ign1Tps1Rpm6.Text = avrDataString.Substring(pointer, value)
      If e = 6 Then Form1.Ign1Tps1Rpm7.Text = avrDataString.Substring(pointer, value)
      If e = 7 Then Form1.Ign1Tps1Rpm8.Text = avrDataString.Substring(pointer, value)
      If e = 8 Then Form1.Ign1Tps1Rpm9.Text = avrDataString.Substring(pointer, value)
      If e = 9 Then Form1.Ign1Tps1Rpm10.Text = avrDataString.Substring(pointer, value)
      If e = 10 Then Form1.Ign1Tps1Rpm11.Text = avrDataString.Substring(pointer, value)
      If e = 11 Then Form1.Ign1Tps1Rpm12.Text = avrDataString.Substring(pointer, value)
    Next

    'Ignition map 2 TPS 1 RPM data ############################
    For f = 0 To 11
      pointer = GetDataPosition(avrDataString, "0f:", f)
      value = GetDataLength(avrDataString, pointer)
      If f = 0 Then Form1.Ign2Tps1Rpm1.Text = avrDataString.Substring(pointer, value)
      If f = 1 Then Form1.Ign2Tps1Rpm2.Text = avrDataString.Substring(pointer, value)
      If f = 2 Then Form1.Ign2Tps1Rpm3.Text = avrDataString.Substring(pointer, value)
      If f = 3 Then Form1.Ign2Tps1Rpm4.Text = avrDataString.Substring(pointer, value)
      If f = 4 Then Form1.Ign2Tps1Rpm5.Text = avrDataString.Substring(pointer, value)
      If f = 5 Then Form1.Ign2Tps1Rpm6.Text = avrDataString.Substring(pointer, value)
      If f = 6 Then Form1.Ign2Tps1Rpm7.Text = avrDataString.Substring(pointer, value)
      If f = 7 Then Form1.Ign2Tps1Rpm8.Text = avrDataString.Substring(pointer, value)
      If f = 8 Then Form1.Ign2Tps1Rpm9.Text = avrDataString.Substring(pointer, value)
      If f = 9 Then Form1.Ign2Tps1Rpm10.Text = avrDataString.Substring(pointer, value)
      If f = 10 Then Form1.Ign2Tps1Rpm11.Text = avrDataString.Substring(pointer, value)
      If f = 11 Then Form1.Ign2Tps1Rpm12.Text = avrDataString.Substring(pointer, value)
    Next

    'Ignition map 1 TPS 2 RPM data ############################
    For g = 0 To 11
      pointer = GetDataPosition(avrDataString, "10:", g)
      value = GetDataLength(avrDataString, pointer)
      If g = 0 Then Form1.Ign1Tps2Rpm1.Text = avrDataString.Substring(pointer, value)
      If g = 1 Then Form1.Ign1Tps2Rpm2.Text = avrDataString.Substring(pointer, value)
      If g = 2 Then Form1.Ign1Tps2Rpm3.Text = avrDataString.Substring(pointer, value)
      If g = 3 Then Form1.Ign1Tps2Rpm4.Text = avrDataString.Substring(pointer, value)
      If g = 4 Then Form1.Ign1Tps2Rpm5.Text = avrDataString.Substring(pointer, value)
      If g = 5 Then Form1.Ign1Tps2Rpm6.Text = avrDataString.Substring(pointer, value)
      If g = 6 Then Form1.Ign1Tps2Rpm7.Text = avrDataString.Substring(pointer, value)
      If g = 7 Then Form1.Ign1Tps2Rpm8.Text = avrDataString.Substring(pointer, value)
      If g = 8 Then Form1.Ign1Tps2Rpm9.Text = avrDataString.Substring(pointer, value)
      If g = 9 Then Form1.Ign1Tps2Rpm10.Text = avrDataString.Substring(pointer, value)
      If g = 10 Then Form1.Ign1Tps2Rpm11.Text = avrDataString.Substring(pointer, value)
      If g = 11 Then Form1.Ign1Tps2Rpm12.Text = avrDataString.Substring(pointer, value)
    Next

    'Ignition map 2 TPS 2 RPM data ############################
    For h = 0 To 11
      pointer = GetDataPosition(avrDataString, "11:", h)
      value = GetDataLength(avrDataString, pointer)
      If h = 0 Then Form1.Ign2Tps2Rpm1.Text = avrDataString.Substring(pointer, value)
      If h = 1 Then Form1.Ign2Tps2Rpm2.Text = avrDataString.Substring(pointer, value)
      If h = 2 Then Form1.Ign2Tps2Rpm3.Text = avrDataString.Substring(pointer, value)
      If h = 3 Then Form1.Ign2Tps2Rpm4.Text = avrDataString.Substring(pointer, value)
      If h = 4 Then Form1.Ign2Tps2Rpm5.Text = avrDataString.Substring(pointer, value)
      If h = 5 Then Form1.Ign2Tps2Rpm6.Text = avrDataString.Substring(pointer, value)
      If h = 6 Then Form1.Ign2Tps2Rpm7.Text = avrDataString.Substring(pointer, value)
      If h = 7 Then Form1.Ign2Tps2Rpm8.Text = avrDataString.Substring(pointer, value)
      If h = 8 Then Form1.Ign2Tps2Rpm9.Text = avrDataString.Substring(pointer, value)
      If h = 9 Then Form1.Ign2Tps2Rpm10.Text = avrDataString.Substring(pointer, value)
      If h = 10 Then Form1.Ign2Tps2Rpm11.Text = avrDataString.Substring(pointer, value)
      If h = 11 Then Form1.Ign2Tps2Rpm12.Text = avrDataString.Substring(pointer, value)
    Next

    'nr ignition map1 rpm points ###############################################################
    pointer = GetDataPosition(avrDataString, "12:", 0)
    ' Both point counts come from the one "12:" entry: index 0 for map 1 here, and index 1 for map
    ' 2 below.
    value = GetDataLength(avrDataString, pointer)
    Form1.IgnMap1Points.Text = avrDataString.Substring(pointer, value)

    'nr ignition map2 rpm points ###############################################################
    pointer = GetDataPosition(avrDataString, "12:", 1)
    value = GetDataLength(avrDataString, pointer)
    Form1.IgnMap2Points.Text = avrDataString.Substring(pointer, value)

    'shift light ###############################################################################
    pointer = GetDataPosition(avrDataString, "13:", 0)
    value = GetDataLength(avrDataString, pointer)
    Form1.ShiftLight.Text = avrDataString.Substring(pointer, value)

    'Kill time
    pointer = GetDataPosition(avrDataString, "14:", 0)
    value = GetDataLength(avrDataString, pointer)
    ' Kill time is shown unscaled, as it is stored in its byte.
    Form1.ShiftKillTime.Text = avrDataString.Substring(pointer, value)

    'smart shift
    pointer = GetDataPosition(avrDataString, "15:", 0)
    value = GetDataLength(avrDataString, pointer)
    ' Checked is a Boolean, so the substring goes through VB's implicit string-to-Boolean
    ' conversion. "0" gives False and "1" gives True, the two values CollectData writes for this
    ' entry.
    Form1.SmartShift.Checked = _
    avrDataString.Substring(pointer, value)

    'ignition map sw
    pointer = GetDataPosition(avrDataString, "16:", 0)
    value = GetDataLength(avrDataString, pointer)
    ' Same conversion as smart shift, applied to the ign switch flag in entry 16.
    Form1.IgnMapSw.Checked = _
    avrDataString.Substring(pointer, value)

    'Advance
    pointer = GetDataPosition(avrDataString, "17:", 0)
    value = GetDataLength(avrDataString, pointer)
    ' Advance text reaches the control with its sign and decimals, exactly as
    ' ConvertAvrEepDataToString or CollectData wrote it.
    Form1.Advance.Text = avrDataString.Substring(pointer, value)

    'Advance 1
    pointer = GetDataPosition(avrDataString, "18:", 0)
    value = GetDataLength(avrDataString, pointer)
    Form1.Advance1.Text = avrDataString.Substring(pointer, value)

    'Advance 2
    pointer = GetDataPosition(avrDataString, "19:", 0)
    value = GetDataLength(avrDataString, pointer)
    Form1.Advance2.Text = avrDataString.Substring(pointer, value)

    'Power jet on RPM
    pointer = GetDataPosition(avrDataString, "1a:", 0)
    value = GetDataLength(avrDataString, pointer)
    ' Power jet on rpm is index 0 of the 1a entry and off rpm is index 1, the order every method
    ' here uses.
    Form1.PowerJet1OnRpm.Text = avrDataString.Substring(pointer, value)

    'Power jet off RPM
    pointer = GetDataPosition(avrDataString, "1a:", 1)
    value = GetDataLength(avrDataString, pointer)
    Form1.PowerJet1OffRpm.Text = avrDataString.Substring(pointer, value)


    ' Shown only after all fields are assigned, so controls filled before an error keep their new
    ' text.
    If dataError = 1 Then MsgBox("Data error!", MsgBoxStyle.OkOnly, "Error!")
  End Sub
  ''' <summary>
  ''' Rebuilds avrDataString from the current Form1 control values, replacing its previous contents
  ''' rather than appending. It uses the same labels, value order and descriptions as
  ''' ConvertAvrEepDataToString, so ShowDataString and ConvertAvrStringToEepData can read either
  ''' text. Values are written in display units, such as full rpm and decimal angles, and become
  ''' bytes only in ConvertAvrStringToEepData.
  ''' </summary>
  Public Sub CollectData()

    avrDataString = "00: " & vbNewLine
    ' The device entry here is the fixed text PDCI-232, whereas ConvertAvrEepDataToString uses
    ' AvrDeviceVerTxt. The other version entries come from the same globals in both methods.
    avrDataString = avrDataString & "01: " & "PDCI-232" & " <device ver>" & vbNewLine
    avrDataString = avrDataString & "02: " & AvrBootVer & " <boot ver>" & vbNewLine
    avrDataString = avrDataString & "03: " & AvrSoftwareVer & " <software ver>" & vbNewLine
    avrDataString = avrDataString & "04: " & AvrDataVer & " <data ver>" & vbNewLine

    'static angle
    Dim value As String
    ' value is a String, so each control value is turned into text here. ConvertAvrStringToEepData
    ' later multiplies this text by 10 to store tenths.
    value = (Form1.StaticAngle.Value * 10) / 10
    avrDataString = avrDataString & "05: " & value & " <static angle>" & vbNewLine

    'revolution limit in steps of 100 rpm
    value = Form1.RevLimit.Value
    ' The control holds full rpm. A value of 12000 becomes byte 120 when ConvertAvrStringToEepData
    ' divides by 100, and values of 25550 and above round to 256 or more, which makes
    ' Convert.ToByte throw OverflowException.
    avrDataString = avrDataString & "06: " & value & " <rev limit>" & vbNewLine

    'delay comp
    value = Form1.DelayComp.Value
    avrDataString = avrDataString & "07: " & value & " <delay comp>" & vbNewLine

    'pulses per rev
    value = Form1.PulsesPerRev.Value
    avrDataString = avrDataString & "08: " & value & " <pulse per rev>" & vbNewLine

    'ignition map setting
    value = Form1.IgnMap.Value
    avrDataString = avrDataString & "09: " & value & " <ign setting nr>" & vbNewLine

    'Ignition map 1 TPS 1 angle data #######################################################
    Dim IgnMap1tps1p1, IgnMap1tps1p2, IgnMap1tps1p3, IgnMap1tps1p4, IgnMap1tps1p5, IgnMap1tps1p6 As String
    Dim IgnMap1tps1p7, IgnMap1tps1p8, IgnMap1tps1p9, IgnMap1tps1p10, IgnMap1tps1p11, IgnMap1tps1p12 As String

    ' The first value of each row is held in value rather than a p1 variable. The p-variables
    ' declared for the angle rows are reused for the rpm rows further down, so each row must be
    ' concatenated before its variables are overwritten.
    value = Form1.Ign1Tps1Angle1.Value
    IgnMap1tps1p2 = Form1.Ign1Tps1Angle2.Value
    IgnMap1tps1p3 = Form1.Ign1Tps1Angle3.Value
    IgnMap1tps1p4 = Form1.Ign1Tps1Angle4.Value
    IgnMap1tps1p5 = Form1.Ign1Tps1Angle5.Value
    IgnMap1tps1p6 = Form1.Ign1Tps1Angle6.Value
    IgnMap1tps1p7 = Form1.Ign1Tps1Angle7.Value
    IgnMap1tps1p8 = Form1.Ign1Tps1Angle8.Value
    IgnMap1tps1p9 = Form1.Ign1Tps1Angle9.Value
    IgnMap1tps1p10 = Form1.Ign1Tps1Angle10.Value
    IgnMap1tps1p11 = Form1.Ign1Tps1Angle11.Value
    IgnMap1tps1p12 = Form1.Ign1Tps1Angle12.Value

    ' Twelve values separated by single spaces, in control order 1 to 12; the writer reads them
    ' back as value indices 0 to 11.
    avrDataString = avrDataString & "0a: " & value & " " & IgnMap1tps1p2 & " " & IgnMap1tps1p3 & " " _
    & IgnMap1tps1p4 & " " & IgnMap1tps1p5 & " " & IgnMap1tps1p6 & " " & IgnMap1tps1p7 & " " _
    & IgnMap1tps1p8 & " " & IgnMap1tps1p9 & " " & IgnMap1tps1p10 & " " & IgnMap1tps1p11 & " " _
    & IgnMap1tps1p12 & " <ign angle #1 channel 1>" & vbNewLine

    'Ignition map 2 TPS 1 angle data #######################################################
    Dim IgnMap2tps1p2, IgnMap2tps1p3, IgnMap2tps1p4, IgnMap2tps1p5, IgnMap2tps1p6 As String
    Dim IgnMap2tps1p7, IgnMap2tps1p8, IgnMap2tps1p9, IgnMap2tps1p10, IgnMap2tps1p11, IgnMap2tps1p12 As String

    value = Form1.Ign2Tps1Angle1.Value
    IgnMap2tps1p2 = Form1.Ign2Tps1Angle2.Value
    IgnMap2tps1p3 = Form1.Ign2Tps1Angle3.Value
    IgnMap2tps1p4 = Form1.Ign2Tps1Angle4.Value
    IgnMap2tps1p5 = Form1.Ign2Tps1Angle5.Value
    IgnMap2tps1p6 = Form1.Ign2Tps1Angle6.Value
    IgnMap2tps1p7 = Form1.Ign2Tps1Angle7.Value
    IgnMap2tps1p8 = Form1.Ign2Tps1Angle8.Value
    IgnMap2tps1p9 = Form1.Ign2Tps1Angle9.Value
    IgnMap2tps1p10 = Form1.Ign2Tps1Angle10.Value
    IgnMap2tps1p11 = Form1.Ign2Tps1Angle11.Value
    IgnMap2tps1p12 = Form1.Ign2Tps1Angle12.Value

    avrDataString = avrDataString & "0b: " & value & " " & IgnMap2tps1p2 & " " & IgnMap2tps1p3 & " " _
    & IgnMap2tps1p4 & " " & IgnMap2tps1p5 & " " & IgnMap2tps1p6 & " " & IgnMap2tps1p7 & " " _
    & IgnMap2tps1p8 & " " & IgnMap2tps1p9 & " " & IgnMap2tps1p10 & " " & IgnMap2tps1p11 & " " _
    & IgnMap2tps1p12 & " <ign angle #2 channel 1>" & vbNewLine

    'Ignition map 1 TPS 2 angle data #######################################################
    Dim IgnMap1tps2p2, IgnMap1tps2p3, IgnMap1tps2p4, IgnMap1tps2p5, IgnMap1tps2p6 As String
    Dim IgnMap1tps2p7, IgnMap1tps2p8, IgnMap1tps2p9, IgnMap1tps2p10, IgnMap1tps2p11, IgnMap1tps2p12 As String

    value = Form1.Ign1Tps2Angle1.Value
    IgnMap1tps2p2 = Form1.Ign1Tps2Angle2.Value
    IgnMap1tps2p3 = Form1.Ign1Tps2Angle3.Value
    IgnMap1tps2p4 = Form1.Ign1Tps2Angle4.Value
    IgnMap1tps2p5 = Form1.Ign1Tps2Angle5.Value
    IgnMap1tps2p6 = Form1.Ign1Tps2Angle6.Value
    IgnMap1tps2p7 = Form1.Ign1Tps2Angle7.Value
    IgnMap1tps2p8 = Form1.Ign1Tps2Angle8.Value
    IgnMap1tps2p9 = Form1.Ign1Tps2Angle9.Value
    IgnMap1tps2p10 = Form1.Ign1Tps2Angle10.Value
    IgnMap1tps2p11 = Form1.Ign1Tps2Angle11.Value
    IgnMap1tps2p12 = Form1.Ign1Tps2Angle12.Value

    avrDataString = avrDataString & "0c: " & value & " " & IgnMap1tps2p2 & " " & IgnMap1tps2p3 & " " _
    & IgnMap1tps2p4 & " " & IgnMap1tps2p5 & " " & IgnMap1tps2p6 & " " & IgnMap1tps2p7 & " " _
    & IgnMap1tps2p8 & " " & IgnMap1tps2p9 & " " & IgnMap1tps2p10 & " " & IgnMap1tps2p11 & " " _
    & IgnMap1tps2p12 & " <ign angle #1 channel 2>" & vbNewLine

    'Ignition map 2 TPS 2 angle data #######################################################
    Dim IgnMap2tps2p2, IgnMap2tps2p3, IgnMap2tps2p4, IgnMap2tps2p5, IgnMap2tps2p6 As String
    Dim IgnMap2tps2p7, IgnMap2tps2p8, IgnMap2tps2p9, IgnMap2tps2p10, IgnMap2tps2p11, IgnMap2tps2p12 As String

    value = Form1.Ign2Tps2Angle1.Value
    IgnMap2tps2p2 = Form1.Ign2Tps2Angle2.Value
    IgnMap2tps2p3 = Form1.Ign2Tps2Angle3.Value
    IgnMap2tps2p4 = Form1.Ign2Tps2Angle4.Value
    IgnMap2tps2p5 = Form1.Ign2Tps2Angle5.Value
    IgnMap2tps2p6 = Form1.Ign2Tps2Angle6.Value
    IgnMap2tps2p7 = Form1.Ign2Tps2Angle7.Value
    IgnMap2tps2p8 = Form1.Ign2Tps2Angle8.Value
    IgnMap2tps2p9 = Form1.Ign2Tps2Angle9.Value
    IgnMap2tps2p10 = Form1.Ign2Tps2Angle10.Value
    IgnMap2tps2p11 = Form1.Ign2Tps2Angle11.Value
    IgnMap2tps2p12 = Form1.Ign2Tps2Angle12.Value

    avrDataString = avrDataString & "0d: " & value & " " & IgnMap2tps2p2 & " " & IgnMap2tps2p3 & " " _
    & IgnMap2tps2p4 & " " & IgnMap2tps2p5 & " " & IgnMap2tps2p6 & " " & IgnMap2tps2p7 & " " _
    & IgnMap2tps2p8 & " " & IgnMap2tps2p9 & " " & IgnMap2tps2p10 & " " & IgnMap2tps2p11 & " " _
    & IgnMap2tps2p12 & " <ign angle #2 channel 2>" & vbNewLine


    'Ignition map 1 TPS 1 RPM data ###########################
    value = Form1.Ign1Tps1Rpm1.Value
    IgnMap1tps1p2 = Form1.Ign1Tps1Rpm2.Value
    IgnMap1tps1p3 = Form1.Ign1Tps1Rpm3.Value
    IgnMap1tps1p4 = Form1.Ign1Tps1Rpm4.Value
    IgnMap1tps1p5 = Form1.Ign1Tps1Rpm5.Value
    IgnMap1tps1p6 = Form1.Ign1Tps1Rpm6.Value
    IgnMap1tps1p7 = Form1.Ign1Tps1Rpm7.Value
    IgnMap1tps1p8 = Form1.Ign1Tps1Rpm8.Value
    IgnMap1tps1p9 = Form1.Ign1Tps1Rpm9.Value
    IgnMap1tps1p10 = Form1.Ign1Tps1Rpm10.Value
    IgnMap1tps1p11 = Form1.Ign1Tps1Rpm11.Value
    IgnMap1tps1p12 = Form1.Ign1Tps1Rpm12.Value

    ' Rpm rows are written as the controls' full values, such as 3500, and
    ' ConvertAvrStringToEepData divides each by 100 to store one byte.
    avrDataString = avrDataString & "0e: " & value & " " & IgnMap1tps1p2 & " " & IgnMap1tps1p3 & " " _
    & IgnMap1tps1p4 & " " & IgnMap1tps1p5 & " " & IgnMap1tps1p6 & " " & IgnMap1tps1p7 & " " _
    & IgnMap1tps1p8 & " " & IgnMap1tps1p9 & " " & IgnMap1tps1p10 & " " & IgnMap1tps1p11 & " " _
    & IgnMap1tps1p12 & " <ign Rpm #1 channel 1>" & vbNewLine

    'Ignition map 2 TPS 1 RPM data ###########################
    value = Form1.Ign2Tps1Rpm1.Value
    IgnMap2tps1p2 = Form1.Ign2Tps1Rpm2.Value
    IgnMap2tps1p3 = Form1.Ign2Tps1Rpm3.Value
    IgnMap2tps1p4 = Form1.Ign2Tps1Rpm4.Value
    IgnMap2tps1p5 = Form1.Ign2Tps1Rpm5.Value
    IgnMap2tps1p6 = Form1.Ign2Tps1Rpm6.Value
    IgnMap2tps1p7 = Form1.Ign2Tps1Rpm7.Value
    IgnMap2tps1p8 = Form1.Ign2Tps1Rpm8.Value
    IgnMap2tps1p9 = Form1.Ign2Tps1Rpm9.Value
    IgnMap2tps1p10 = Form1.Ign2Tps1Rpm10.Value
    IgnMap2tps1p11 = Form1.Ign2Tps1Rpm11.Value
    IgnMap2tps1p12 = Form1.Ign2Tps1Rpm12.Value

    avrDataString = avrDataString & "0f: " & value & " " & IgnMap2tps1p2 & " " & IgnMap2tps1p3 & " " _
    & IgnMap2tps1p4 & " " & IgnMap2tps1p5 & " " & IgnMap2tps1p6 & " " & IgnMap2tps1p7 & " " _
    & IgnMap2tps1p8 & " " & IgnMap2tps1p9 & " " & IgnMap2tps1p10 & " " & IgnMap2tps1p11 & " " _
    & IgnMap2tps1p12 & " <ign Rpm #2 channel 1>" & vbNewLine

    'Ignition map 1 TPS 2 RPM data ###########################
    value = Form1.Ign1Tps2Rpm1.Value
    IgnMap1tps2p2 = Form1.Ign1Tps2Rpm2.Value
    IgnMap1tps2p3 = Form1.Ign1Tps2Rpm3.Value
    IgnMap1tps2p4 = Form1.Ign1Tps2Rpm4.Value
    IgnMap1tps2p5 = Form1.Ign1Tps2Rpm5.Value
    IgnMap1tps2p6 = Form1.Ign1Tps2Rpm6.Value
    IgnMap1tps2p7 = Form1.Ign1Tps2Rpm7.Value
    IgnMap1tps2p8 = Form1.Ign1Tps2Rpm8.Value
    IgnMap1tps2p9 = Form1.Ign1Tps2Rpm9.Value
    IgnMap1tps2p10 = Form1.Ign1Tps2Rpm10.Value
    IgnMap1tps2p11 = Form1.Ign1Tps2Rpm11.Value
    IgnMap1tps2p12 = Form1.Ign1Tps2Rpm12.Value

    avrDataString = avrDataString & "10: " & value & " " & IgnMap1tps2p2 & " " & IgnMap1tps2p3 & " " _
    & IgnMap1tps2p4 & " " & IgnMap1tps2p5 & " " & IgnMap1tps2p6 & " " & IgnMap1tps2p7 & " " _
    & IgnMap1tps2p8 & " " & IgnMap1tps2p9 & " " & IgnMap1tps2p10 & " " & IgnMap1tps2p11 & " " _
    & IgnMap1tps2p12 & " <ign Rpm #1 channel 2>" & vbNewLine

    'Ignition map 2 TPS 2 RPM data ###########################
    value = Form1.Ign2Tps2Rpm1.Value
    IgnMap2tps2p2 = Form1.Ign2Tps2Rpm2.Value
    IgnMap2tps2p3 = Form1.Ign2Tps2Rpm3.Value
    IgnMap2tps2p4 = Form1.Ign2Tps2Rpm4.Value
    IgnMap2tps2p5 = Form1.Ign2Tps2Rpm5.Value
    IgnMap2tps2p6 = Form1.Ign2Tps2Rpm6.Value
    IgnMap2tps2p7 = Form1.Ign2Tps2Rpm7.Value
    IgnMap2tps2p8 = Form1.Ign2Tps2Rpm8.Value
    IgnMap2tps2p9 = Form1.Ign2Tps2Rpm9.Value
    IgnMap2tps2p10 = Form1.Ign2Tps2Rpm10.Value
    IgnMap2tps2p11 = Form1.Ign2Tps2Rpm11.Value
    IgnMap2tps2p12 = Form1.Ign2Tps2Rpm12.Value

    avrDataString = avrDataString & "11: " & value & " " & IgnMap2tps2p2 & " " & IgnMap2tps2p3 & " " _
    & IgnMap2tps2p4 & " " & IgnMap2tps2p5 & " " & IgnMap2tps2p6 & " " & IgnMap2tps2p7 & " " _
    & IgnMap2tps2p8 & " " & IgnMap2tps2p9 & " " & IgnMap2tps2p10 & " " & IgnMap2tps2p11 & " " _
    & IgnMap2tps2p12 & " <ign Rpm #2 channel 2>" & vbNewLine

    value = Form1.IgnMap1Points.Value
    IgnMap1tps1p2 = Form1.IgnMap2Points.Value
    ' The map 1 and map 2 point counts share the "12:" entry as indices 0 and 1.
    avrDataString = avrDataString & "12: " & value & " " & IgnMap1tps1p2 & " " & "<nr ign points>" & vbNewLine

    'shift light ################################################################################
    value = Form1.ShiftLight.Value
    avrDataString = avrDataString & "13: " & value & " <shift light>" & vbNewLine

    'kill time
    value = Form1.ShiftKillTime.Value
    avrDataString = avrDataString & "14: " & value & " <kill time>" & vbNewLine

    'smart shift
    value = 0
    ' The checkbox state is written as 0 or 1. This becomes the byte at dataArray(229) and is read
    ' back as Checked in ShowDataString.
    If (Form1.SmartShift.Checked = True) Then value = 1
    avrDataString = avrDataString & "15: " & value & " <smart shift>" & vbNewLine

    'ign map choice via switch
    value = 0
    If (Form1.IgnMapSw.Checked = True) Then value = 1
    avrDataString = avrDataString & "16: " & value & " <ign sw>" & vbNewLine

    'advance
    value = (Form1.Advance.Value * 10) / 10
    ' Advance values may be negative. The writer multiplies by 10 and keeps the low byte, so only
    ' -12.8 to 12.7 has tenths that fit a signed byte.
    avrDataString = avrDataString & "17: " & value & " <advance>" & vbNewLine

    'advance 1
    value = (Form1.Advance1.Value * 10) / 10
    avrDataString = avrDataString & "18: " & value & " <advance 1>" & vbNewLine

    'advance 2
    value = (Form1.Advance2.Value * 10) / 10
    avrDataString = avrDataString & "19: " & value & " <advance 2>" & vbNewLine

    'powerjet
    value = Form1.PowerJet1OnRpm.Value
    ' IgnMap1tps1p1 is first assigned here and holds the power jet off rpm; the on rpm goes in
    ' value.
    IgnMap1tps1p1 = Form1.PowerJet1OffRpm.Value

    avrDataString = avrDataString & "1a: " & value & " " & IgnMap1tps1p1 & " " & "<power jet>" & vbNewLine

  End Sub

  ''' <summary>
  ''' Parses labelled text, as produced by CollectData or ConvertAvrEepDataToString, into dataArray
  ''' bytes 0 to 235 and sets dataArraySize to 236. Each setting is found by label and value index,
  ''' converted with VB's implicit string-to-number conversion and rescaled to its stored unit.
  ''' 16-bit fields are written low byte first, and fixed filler and sequence bytes fill the places
  ''' that have no text. A value that does not parse, or a byte field that lands outside 0 to 255
  ''' after scaling, throws, leaving dataArray partly updated and dataArraySize unchanged.
  ''' </summary>
  Public Sub ConvertAvrStringToEepData(ByRef dataString As String)
    Dim word, value As Integer
    Dim pointer, value2 As UInt32
    Dim value3 As Long

    'AVR data version  #########################################################################
    pointer = GetDataPosition(dataString, "04:", 0) 'pointer to AVR data version
    ' The 04 value is taken as two fixed two-character pieces, each parsed as a decimal number, so
    ' text such as 0102 gives major 1 and minor 2. GetDataLength is not consulted, so the version
    ' text must have at least four characters.
    dataArray(0) = dataString.Substring(pointer, 2) 'avr data version major
    dataArray(1) = dataString.Substring(pointer + 2, 2) 'avr data version minor

    'static angle ##############################################################################
    pointer = GetDataPosition(dataString, "05:", 0)
    value2 = GetDataLength(dataString, pointer)
    ' Static angle goes to tenths as a 16-bit value, low byte at index 2 and high byte at index 3:
    ' 30.0 becomes 300, stored as 44 and 1. The masks keep each part within 0 to 255, so
    ' Convert.ToByte does not overflow.
    word = dataString.Substring(pointer, value2) * 10
    value = word And &HFF
    dataArray(2) = Convert.ToByte(value)
    value = (word And &HFF00) >> 8
    dataArray(3) = Convert.ToByte(value)

    'rev limit
    pointer = GetDataPosition(dataString, "06:", 0)
    value2 = GetDataLength(dataString, pointer)
    ' Converts full rpm to a byte in hundreds, so 12000 becomes 120. Assigning the Double quotient
    ' to the Integer rounds it, with halves going to the even number, and Convert.ToByte throws
    ' OverflowException for results above 255.
    value = dataString.Substring(pointer, value2) / 100
    dataArray(4) = Convert.ToByte(value)

    'delay comp #################################################################################
    pointer = GetDataPosition(dataString, "07:", 0)
    value2 = GetDataLength(dataString, pointer)
    ' Delay comp is stored in tens, so 50 becomes 5, with the same rounding and range rule as rev
    ' limit.
    value = dataString.Substring(pointer, value2) / 10
    dataArray(5) = Convert.ToByte(value)

    'nr pulses per revolution ###################################################################
    pointer = GetDataPosition(dataString, "08:", 0)
    value2 = GetDataLength(dataString, pointer)
    value = dataString.Substring(pointer, value2)
    ' Pulses per revolution and the active map number from entry 09 are stored unscaled and must
    ' already be within 0 to 255.
    dataArray(6) = Convert.ToByte(value)

    'ign map #1 is active nr   #################################################################
    pointer = GetDataPosition(dataString, "09:", 0)
    value2 = GetDataLength(dataString, pointer)
    value = dataString.Substring(pointer, value2)
    dataArray(7) = Convert.ToByte(value)


    'tmp empty data ############################################################################
    For word = 0 To 11 Step 1
      ' Indices 8 to 31 receive twelve filler words (&HAA, then 0) instead of settings.
      ' ConvertAvrEepDataToString skips the matching characters 12 to 59, so these bytes never
      ' reach the text.
      dataArray(8 + (word * 2)) = &HAA
      dataArray(8 + 1 + (word * 2)) = &H0
    Next

    'ignition map 1 tps1 angle data ################################################################
    For word = 0 To 11 Step 1
      pointer = GetDataPosition(dataString, "0a:", word)
      value2 = GetDataLength(dataString, pointer)
      ' Each angle is stored in tenths as a 16-bit word, low byte first: entry value n of 0a goes
      ' to 32 + 2n and 33 + 2n. For example, 12.5 becomes 125 in the low byte and 0 in the high
      ' byte.
      value = dataString.Substring(pointer, value2) * 10
      dataArray(32 + (word * 2)) = value And &HFF
      dataArray(32 + 1 + (word * 2)) = (value And &HFF00) >> 8
    Next

    'ignition map 2 tps1 angle data #############################################################
    For word = 0 To 11 Step 1
      pointer = GetDataPosition(dataString, "0b:", word)
      value2 = GetDataLength(dataString, pointer)
      value = dataString.Substring(pointer, value2) * 10
      dataArray(56 + (word * 2)) = value And &HFF
      dataArray(56 + 1 + (word * 2)) = (value And &HFF00) >> 8
    Next

    'tmp empty data ################################################################################
    For word = 0 To 11 Step 1
      ' A second filler block at 80 to 103, which ConvertAvrEepDataToString also skips (characters
      ' 156 to 203).
      dataArray(80 + (word * 2)) = &HAA
      dataArray(80 + 1 + (word * 2)) = &H0
    Next

    'ignition map 1 tps2 angle data ##############################################################
    For word = 0 To 11 Step 1
      pointer = GetDataPosition(dataString, "0c:", word)
      value2 = GetDataLength(dataString, pointer)
      value = dataString.Substring(pointer, value2) * 10
      dataArray(104 + (word * 2)) = value And &HFF
      dataArray(104 + 1 + (word * 2)) = (value And &HFF00) >> 8
    Next

    'ignition map 2 tps2 angle data ##############################################################
    For word = 0 To 11 Step 1
      pointer = GetDataPosition(dataString, "0d:", word)
      value2 = GetDataLength(dataString, pointer)
      value = dataString.Substring(pointer, value2) * 10
      dataArray(128 + (word * 2)) = value And &HFF
      dataArray(128 + 1 + (word * 2)) = (value And &HFF00) >> 8
    Next

    'ignition map 1 tps1 rpm data ################################################################
    For word = 0 To 11 Step 1
      ' Indices 152 to 163 get the fixed sequence 20, 30 and so on up to 130 (20 + 10n), taken
      ' from nothing in dataString, so the text never carries these bytes.
      dataArray(152 + word) = 20 + (10 * word)
    Next

    For word = 0 To 11 Step 1
      pointer = GetDataPosition(dataString, "0e:", word)
      value2 = GetDataLength(dataString, pointer)
      ' Rpm text in full units becomes one byte in hundreds, so 3500 gives 35 at 164 + n. The
      ' Double is converted to Byte on assignment, and values that round above 255 throw
      ' OverflowException.
      dataArray(164 + word) = dataString.Substring(pointer, value2) / 100
    Next

    'ignition map 2 tps1 rpm data ################################################################
    For word = 0 To 11 Step 1
      pointer = GetDataPosition(dataString, "0f:", word)
      value2 = GetDataLength(dataString, pointer)
      dataArray(176 + word) = dataString.Substring(pointer, value2) / 100
    Next

    'ignition map 1 tps2 rpm data ################################################################
    For word = 0 To 11 Step 1
      ' The same fixed sequence is written at 188 to 199 for the second channel.
      dataArray(188 + word) = 20 + (10 * word)
    Next

    For word = 0 To 11 Step 1
      pointer = GetDataPosition(dataString, "10:", word)
      value2 = GetDataLength(dataString, pointer)
      dataArray(200 + word) = dataString.Substring(pointer, value2) / 100
    Next

    'ignition map 2 tps2 rpm data ################################################################
    For word = 0 To 11 Step 1
      pointer = GetDataPosition(dataString, "11:", word)
      value2 = GetDataLength(dataString, pointer)
      dataArray(212 + word) = dataString.Substring(pointer, value2) / 100
    Next

    'nr ignition map rpm points ###################################################################
    dataArray(224) = 5 'nr of ign map points

    'nr ignition map1 rpm points ###################################################################
    pointer = GetDataPosition(dataString, "12:", 0)
    value2 = GetDataLength(dataString, pointer)
    ' dataArray(224) just above always gets 5, whatever the text says. The two counts from the
    ' "12:" entry follow at 225 and 226, stored unscaled.
    dataArray(225) = dataString.Substring(pointer, value2)

    'nr ignition map2 rpm points ###################################################################
    pointer = GetDataPosition(dataString, "12:", 1)
    value2 = GetDataLength(dataString, pointer)
    dataArray(226) = dataString.Substring(pointer, value2)

    'shift light #######################################################################################
    pointer = GetDataPosition(dataString, "13:", 0)
    value2 = GetDataLength(dataString, pointer)
    ' Shift light is stored in hundreds, like rev limit, so 9000 gives 90.
    dataArray(227) = dataString.Substring(pointer, value2) / 100

    'kill time #########################################################################################
    pointer = GetDataPosition(dataString, "14:", 0)
    value2 = GetDataLength(dataString, pointer)
    dataArray(228) = dataString.Substring(pointer, value2)

    'smart shift #########################################################################################
    pointer = GetDataPosition(dataString, "15:", 0)
    value2 = GetDataLength(dataString, pointer)
    ' The 0 or 1 text from CollectData becomes the smart shift byte at 229; the ign switch flag
    ' goes to 230 the same way.
    dataArray(229) = dataString.Substring(pointer, value2)

    'ign map choice via switch ###########################################################################
    pointer = GetDataPosition(dataString, "16:", 0)
    value2 = GetDataLength(dataString, pointer)
    dataArray(230) = dataString.Substring(pointer, value2)

    'advance ###########################################################################################
    pointer = GetDataPosition(dataString, "17:", 0)
    value2 = GetDataLength(dataString, pointer)
    ' Advance is kept in tenths in a Long and masked to eight bits, so negative values become
    ' their two's-complement byte: -1.5 gives -15, and -15 And &HFF is 241. Values whose tenths
    ' fall outside -128 to 127 wrap instead of failing.
    value3 = dataString.Substring(pointer, value2) * 10
    value = value3 And &HFF
    dataArray(231) = value

    'advance 1 ###########################################################################################
    pointer = GetDataPosition(dataString, "18:", 0)
    value2 = GetDataLength(dataString, pointer)
    value3 = dataString.Substring(pointer, value2) * 10
    value = value3 And &HFF
    dataArray(232) = value

    'advance 2 ###########################################################################################
    pointer = GetDataPosition(dataString, "19:", 0)
    value2 = GetDataLength(dataString, pointer)
    value3 = dataString.Substring(pointer, value2) * 10
    value = value3 And &HFF
    dataArray(233) = value

    'power jet on and off rpm ###################################################################################
    pointer = GetDataPosition(dataString, "1a:", 0)
    value2 = GetDataLength(dataString, pointer)
    ' Power jet on (index 0) and off (index 1) rpm are each divided by 100 into one byte, at 234
    ' and 235.
    dataArray(234) = dataString.Substring(pointer, value2) / 100
    pointer = GetDataPosition(dataString, "1a:", 1)
    value2 = GetDataLength(dataString, pointer)
    dataArray(235) = dataString.Substring(pointer, value2) / 100

    ' 236 is the count of bytes 0 to 235 written above, and it is set only if every conversion
    ' before it succeeded.
    dataArraySize = 236
  End Sub


End Module
