''' <summary>
''' The PDCI-43 routines as the window uses them.
''' </summary>
Public Class Pdci43Tests

  <Fact>
  Public Sub ShowDataStringFallsBackTo1And200WithoutLines17And18()
    Dim form As Form1 = Global.DalveLin.My.MyProject.Forms.Form1
    ' The PDCI-43 image from byte 2 is 128 bytes, so 256 zero characters stand for an all-zero
    ' read answer.
    Dim text As String = ConvertAvrEepDataToString_pdci43(New String("0"c, 256))
    avrDataString = text.Substring(0, text.IndexOf("17:"))
    ' A value of 7 would remain if the fallback did not run.
    form.RevWithoutIgn.Value = 7
    form.MinStartRpm.Value = 7
    ShowDataString_pdci43()
    Assert.Equal(1D, form.RevWithoutIgn.Value)
    Assert.Equal(200D, form.MinStartRpm.Value)
    Assert.Equal(0, dataError)
  End Sub

End Class
