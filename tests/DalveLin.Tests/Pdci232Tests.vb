''' <summary>
''' The PDCI-232 conversions between the text form and the unit's image.
''' </summary>
Public Class Pdci232Tests

  <Fact>
  Public Sub PowerJetRpmOf12800AndUpReadsBackUnsigned()
    AvrDataVer = "0103"
    Dim text As String = ConvertAvrEepDataToString(New String("0"c, 468))
    text = text.Substring(0, text.IndexOf("1a:")) & "1a: 13000 12900 <power jet>" & vbNewLine
    ConvertAvrStringToEepData(text)
    Dim image As String = BitConverter.ToString(dataArray, 2, dataArraySize - 2).Replace("-", "")
    Assert.Contains("1a: 13000 12900 <power jet>", ConvertAvrEepDataToString(image))
  End Sub

End Class
