''' <summary>
''' Dialogs enters a temporary file naming A, C and an unknown net; only A and C drop to zero test
''' points, and B keeps AddNet's five.
''' </summary>
Public Class UpdateFromFileTests
  <Fact>
  Sub NetsNamedInTheChosenFileNeedNoTestPoint()
    Board.Open()
    Dim a = AddNet("A", 0), b = AddNet("B", 0), c = AddNet("C", 0)
    Dim file = IO.Path.GetTempFileName()
    IO.File.WriteAllLines(file, {"A", "NO_SUCH_NET", "C"})
    Using dialogs As New Dialogs(file), form As New Main_Form
      form.Cmd_update_from_fileClick(Nothing, EventArgs.Empty)
    End Using
    Assert.Equal({0, 5, 0}, {a.RequiredNumberOfTestPoints, b.RequiredNumberOfTestPoints, c.RequiredNumberOfTestPoints})
  End Sub
End Class
