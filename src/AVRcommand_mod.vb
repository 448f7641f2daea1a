''' <summary>
''' The link to the unit and what the unit says of itself, and the helpers that both device modules
''' use to read the unit's character image and the tagged settings text.
''' </summary>
Module AVRcommand_mod

  ''' <summary>
  ''' The unit's own answers to the version request, filled by the unit link before any conversion.
  ''' AvrDeviceVerTxt is "PDCI-232" or "PDCI-43". AvrDataVer holds image bytes 0 and 1 as two
  ''' two-digit decimals, such as "0103", as the packers read it back.
  ''' </summary>
  Public AvrDeviceVerTxt, AvrBootVer, AvrSoftwareVer, AvrDataVer As String
  ''' <summary>
  ''' Set to 1 by GetDataPosition where a tag or one of its values is missing.
  ''' </summary>
  Public dataError As Byte

  ''' <summary>
  ''' Two hex characters, one stored byte, read as 0 to 255.
  ''' </summary>
  Public Function ConvertStrToDec(ByVal hex As String) As Integer
    Return Convert.ToByte(hex, 16)
  End Function

  ''' <summary>
  ''' Two hex characters read as a signed byte, -128 to 127, so "F1" gives -15.
  ''' </summary>
  Public Function ConvertStrToSignedDec(ByVal hex As String) As Integer
    Return Convert.ToSByte(hex, 16)
  End Function

  ''' <summary>
  ''' Four hex characters, low byte first, read as a signed 16-bit value, so "E7FF" gives -25.
  ''' </summary>
  Public Function Convert16StrToDec(ByVal hex As String) As Integer
    Return Convert.ToInt16(hex.Substring(2, 2) & hex.Substring(0, 2), 16)
  End Function

  ''' <summary>
  ''' Returns where the n-th value (0-based) after the tag "NN:" starts on the tag's line. Values
  ''' are separated by spaces, and the label in angle brackets ends them. Where the tag or that
  ''' value is missing, dataError is set to 1 and the position returned is the end of the text,
  ''' so GetDataLength gives 0 and Substring an empty text.
  ''' </summary>
  Public Function GetDataPosition(ByVal text As String, ByVal tag As String, ByVal n As Integer) As Integer
    Dim position As Integer = (vbLf & text).IndexOf(vbLf & tag)
    If position < 0 Then
      dataError = 1
      Return text.Length
    End If
    position += tag.Length
    For i = 0 To n
      Do While position < text.Length AndAlso text(position) = " "c
        position += 1
      Loop
      If position = text.Length OrElse (vbCrLf & "<").IndexOf(text(position)) >= 0 Then
        dataError = 1
        Return text.Length
      End If
      If i < n Then position += GetDataLength(text, position)
    Next
    Return position
  End Function

  ''' <summary>
  ''' Length of the value at position, up to the next space or line end.
  ''' </summary>
  Public Function GetDataLength(ByVal text As String, ByVal position As Integer) As Integer
    Dim ending As Integer = text.IndexOfAny({" "c, ControlChars.Cr, ControlChars.Lf}, position)
    Return If(ending < 0, text.Length, ending) - position
  End Function

  ''' <summary>
  ''' Read button: asks the unit for its versions and its image, then converts and shows them through
  ''' the module of the device that answered.
  ''' </summary>
  Public Sub ReadAvrEepData()
    Try
      Using link As StreamReader = AvrOpen()
        AvrVersion(link)
        avrEepDataString = AvrCommand(link, "R")
      End Using
      If AvrDeviceVerTxt = "PDCI-43" Then
        avrDataString = ConvertAvrEepDataToString_pdci43(avrEepDataString)
        ShowDataString_pdci43()
      Else
        avrDataString = ConvertAvrEepDataToString(avrEepDataString)
        ShowDataString()
      End If
      Form1.Text = "DalveLin - " & AvrDeviceVerTxt & " boot " & AvrBootVer & " software " & AvrSoftwareVer & " data " & AvrDataVer
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error!")
    End Try
  End Sub

  ''' <summary>
  ''' Write button: asks the unit which device it is, collects and packs the fields through that
  ''' device's module, and sends dataArray(0 .. dataArraySize-1).
  ''' </summary>
  Public Sub WriteAvrEepData()
    Try
      Using link As StreamReader = AvrOpen()
        AvrVersion(link)
        If AvrDeviceVerTxt = "PDCI-43" Then
          CollectData_pdci43()
          ConvertAvrStringToEepData_pdci43(avrDataString)
        Else
          CollectData()
          ConvertAvrStringToEepData(avrDataString)
        End If
        If AvrCommand(link, "W" & BitConverter.ToString(dataArray, 0, dataArraySize).Replace("-", "")) <> "OK" Then
          Throw New IOException("The unit did not take the data.")
        End If
      End Using
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error!")
    End Try
  End Sub

  ''' <summary>
  ''' Opens the port named in Form1's port box: host:port is a network serial server reached by TCP,
  ''' any other name a serial port.
  ''' </summary>
  Private Function AvrOpen() As StreamReader
    Dim port As String = Form1.PortBox.Text
    Dim link As Stream
    If port = "" Then Throw New ArgumentException("No port is given.")
    If port.Contains(":") Then
      Dim hostPort() As String = port.Split(":"c)
      link = New TcpClient(hostPort(0), hostPort(1)).GetStream()
    Else
      Dim serial As New SerialPort(port)
      serial.Open()
      link = serial.BaseStream
    End If
    link.ReadTimeout = 3000
    Return New StreamReader(link, Text.Encoding.ASCII)
  End Function

  ''' <summary>
  ''' Sends one request line and returns the unit's answer line; each ends with CR LF.
  ''' </summary>
  Private Function AvrCommand(ByVal link As StreamReader, ByVal command As String) As String
    Dim request() As Byte = Text.Encoding.ASCII.GetBytes(command & vbCrLf)
    link.BaseStream.Write(request, 0, request.Length)
    Dim answer As String = link.ReadLine()
    If answer Is Nothing Then Throw New IOException("The unit closed the link.")
    Return answer
  End Function

  ''' <summary>
  ''' The version request: the answer "device;boot;software;data" fills the four version strings.
  ''' </summary>
  Private Sub AvrVersion(ByVal link As StreamReader)
    Dim answer() As String = AvrCommand(link, "V").Split(";"c)
    AvrDeviceVerTxt = answer(0)
    AvrBootVer = answer(1)
    AvrSoftwareVer = answer(2)
    AvrDataVer = answer(3)
  End Sub

End Module
