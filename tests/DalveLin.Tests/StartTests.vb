''' <summary>
''' The start, as a user runs the program.
''' </summary>
Public Class StartTests

  <Fact>
  Public Sub TheProgramStartsAndKeepsItsWindowOpen()
    Using program As Process = Process.Start("mono", """" & GetType(Form1).Assembly.Location & """")
      Assert.False(program.WaitForExit(5000))
      program.Kill()
    End Using
  End Sub

End Class
