Namespace My
  ''' <summary>
  ''' The start: the application framework opens Form1 as the main window.
  ''' </summary>
  Partial Friend Class MyApplication
    Protected Overrides Sub OnCreateMainForm()
      Me.MainForm = Global.DalveLin.Form1
    End Sub
  End Class
End Namespace
