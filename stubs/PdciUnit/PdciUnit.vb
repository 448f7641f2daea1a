' STAND-IN, not the unit: a small replacement for an ignition unit (PDCI-232 or PDCI-43) behind a
' network serial server, so that the program's Read and Write can run without the device.
' PdciUnit.exe 232|43 PORT [IMAGEFILE] listens on localhost:PORT and holds the unit's image, 236
' bytes (PDCI-232) or 130 bytes (PDCI-43), blank or read from IMAGEFILE (hex text of the whole
' image, the form of the W line). Each request and answer is one ASCII line ended by CR LF:
'   V        -> device;boot;software;data (data: image bytes 0 and 1 as two 2-digit decimals)
'   R        -> the image from byte 2 to its end, two hex characters per byte
'   W<hex>   -> OK, and the whole image is replaced by what it sends
' It prints each request and its answer.
Module PdciUnit_mod

  Public device As String
  Public image() As Byte

  Sub Main(ByVal args() As String)
    Load(args(0), If(args.Length > 2, args(2), ""))
    Serve(Listen(args(1)))
  End Sub

  ''' <summary>
  ''' Sets the device and its image: blank, or the hex text of imageFile.
  ''' </summary>
  Public Sub Load(ByVal kind As String, ByVal imageFile As String)
    device = "PDCI-" & kind
    ReDim image(If(kind = "43", 129, 235))
    If imageFile <> "" Then image = FromHex(File.ReadAllText(imageFile).Trim())
  End Sub

  Public Function Listen(ByVal port As Integer) As TcpListener
    Dim listener As New TcpListener(IPAddress.Loopback, port)
    listener.Start()
    Return listener
  End Function

  ''' <summary>
  ''' Answers one link after the other, for as long as the program runs.
  ''' </summary>
  Public Sub Serve(ByVal listener As TcpListener)
    Do
      Using link As New StreamReader(listener.AcceptTcpClient().GetStream())
        Dim request As String = link.ReadLine()
        Do While request IsNot Nothing
          Dim answer As String = Reply(request)
          Console.WriteLine(request & " -> " & answer)
          Dim line() As Byte = Text.Encoding.ASCII.GetBytes(answer & vbCrLf)
          link.BaseStream.Write(line, 0, line.Length)
          request = link.ReadLine()
        Loop
      End Using
    Loop
  End Sub

  Private Function Reply(ByVal request As String) As String
    Select Case Left(request, 1)
      Case "V"
        Return device & ";stub;stub;" & image(0).ToString("00") & image(1).ToString("00")
      Case "R"
        Return BitConverter.ToString(image, 2).Replace("-", "")
      Case "W"
        Dim data() As Byte = FromHex(request.Substring(1))
        If data.Length <> image.Length Then Return "ERR"
        image = data
        Return "OK"
    End Select
    Return "ERR"
  End Function

  Private Function FromHex(ByVal hex As String) As Byte()
    Return Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray()
  End Function

End Module
