Public Class Form1

  Private Sub ReadButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReadButton.Click
    ReadAvrEepData()
  End Sub

  Private Sub WriteButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WriteButton.Click
    WriteAvrEepData()
  End Sub

  ''' <summary>
  ''' Lays out one row of a page: the setting's label, then its fields side by side. Each
  ''' NumericUpDown takes every value the setting's stored form can hold; a step below 1 shows one
  ''' decimal.
  ''' </summary>
  Private Sub AddRow(ByVal page As TabPage, ByVal label As String, ByVal minimum As Decimal, ByVal maximum As Decimal, ByVal increment As Decimal, ByVal ParamArray fields() As Control)
    Dim top As Integer = 8 + 26 * page.Controls.OfType(Of Label)().Count()
    page.Controls.Add(New Label With {.Text = label, .Location = New Point(8, top + 3), .AutoSize = True})
    For i = 0 To fields.Length - 1
      fields(i).SetBounds(170 + 62 * i, top, 58, 22)
      If TypeOf fields(i) Is NumericUpDown Then
        With CType(fields(i), NumericUpDown)
          .Minimum = minimum
          .Maximum = maximum
          .Increment = increment
          .DecimalPlaces = If(increment < 1, 1, 0)
        End With
      End If
      page.Controls.Add(fields(i))
    Next
  End Sub

End Class

''' <summary>
''' A NumericUpDown whose Text, as the device modules set it, always counts as an edit and so
''' reaches Value, as on .NET Framework. Mono's leaves ChangingText set where its own last text was
''' unchanged, and then takes the next text without parsing it, so Value would keep the old number.
''' </summary>
Friend Class NumberField
  Inherits NumericUpDown

  Public Overrides Property Text As String
    Get
      Return MyBase.Text
    End Get
    Set(ByVal value As String)
      ChangingText = False
      MyBase.Text = value
    End Set
  End Property

End Class
