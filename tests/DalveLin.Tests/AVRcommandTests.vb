<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The rules both device modules rest on: the hex converters and the tag lookup.
''' </summary>
Public Class AVRcommandTests

  <Fact>
  Public Sub HexConvertersReadUnsignedSignedAndLowByteFirst()
    Assert.Equal(241, ConvertStrToDec("F1"))
    Assert.Equal(-15, ConvertStrToSignedDec("F1"))
    Assert.Equal(127, ConvertStrToSignedDec("7f"))
    Assert.Equal(-25, Convert16StrToDec("E7FF"))
    Assert.Equal(300, Convert16StrToDec("2C01"))
  End Sub

  <Fact>
  Public Sub GetDataPositionPicksTheNthValueOnTheTaggedLine()
    Dim text As String = "05: 9 <static angle>" & vbCrLf & "0a: 1.5 -2 300 <ign angle #1>" & vbCrLf
    ' GetDataPosition never clears dataError, so each test sets it to 0 first and its result
    ' reflects only this lookup.
    dataError = 0
    Dim position As Integer = GetDataPosition(text, "0a:", 2)
    Assert.Equal("300", text.Substring(position, GetDataLength(text, position)))
    position = GetDataPosition(text, "0a:", 0)
    Assert.Equal("1.5", text.Substring(position, GetDataLength(text, position)))
    Assert.Equal(0, dataError)
  End Sub

  <Theory>
  <InlineData("17:", 0)>
  <InlineData("0a:", 3)>
  Public Sub GetDataPositionFlagsAMissingTagOrValueAndGivesAnEmptyValue(ByVal tag As String, ByVal n As Integer)
    Dim text As String = "05: 9 <static angle>" & vbCrLf & "0a: 1.5 -2 300 <ign angle #1>" & vbCrLf
    dataError = 0
    ' There is no 17: line, and 0a: has only three values, so asking for value 3 meets the "<" of
    ' the label; both cases return text.Length and an empty value.
    Dim position As Integer = GetDataPosition(text, tag, n)
    Assert.Equal(1, dataError)
    Assert.Equal("", text.Substring(position, GetDataLength(text, position)))
  End Sub

End Class
