Imports MGCPCB

Public Class KeepoutTests
  <Fact>
  Sub KeepoutsHoldEachSidesAssemblyOutlinesOnceAfterTwoRuns()
    Dim doc = Board.Open()
    ' Millimetres here, where Board.Open leaves mils, so the check at the end shows that a run
    ' gives the document back the unit it had.
    doc.CurrentUnit = EPcbUnit.epcbUnitMM
    Dim top = AddPart("U1", smd:=True), bottom = AddPart("U2", side:=EPcbSide.epcbSideBottom, smd:=True)
    Dim top_outline = AddOutline(top, EPcbFabricationType.epcbFabAssembly, True)
    ' The bottom outline is open, yet it is still expected on its mask, so open assembly outlines
    ' are drawn as well as closed ones.
    Dim bottom_outline = AddOutline(bottom, EPcbFabricationType.epcbFabAssembly, False)
    ' The silkscreen outlines on the same parts must not reach the masks: only assembly outlines
    ' are drawn.
    AddOutline(top, EPcbFabricationType.epcbFabSilkscreen, True)
    AddOutline(bottom, EPcbFabricationType.epcbFabSilkscreen, True)
    Using form As New Main_Form
      form.Cmd_test_point_keepoutsClick(Nothing, EventArgs.Empty)
      ' The second run must replace, not add to, what the first one drew: each layer still holds a
      ' single outline.
      form.Cmd_test_point_keepoutsClick(Nothing, EventArgs.Empty)
      Assert.Equal({top_outline}, LayerPoints("ARX_COMP_MASK_1"))
      Assert.Equal({bottom_outline}, LayerPoints("ARX_COMP_MASK_2"))
      Assert.True(doc.ActiveView.DisplayControl.UserLayer("ARX_COMP_MASK_1") And doc.ActiveView.DisplayControl.UserLayer("ARX_COMP_MASK_2"))
      Assert.Equal(EPcbUnit.epcbUnitMM, doc.CurrentUnit)
      Assert.Equal(0, Find(Of ProgressBar)(form, "pb_status").Value)
    End Using
  End Sub

  <Fact>
  Sub TestButtonNamesTheConductorObjectsInItsSquare()
    Dim doc = Board.Open()
    ' Only A and B are expected, so the square the button searches holds (7500.5, 2500) and (7501,
    ' 2501) but not (7600, 2500.5).
    doc.ConductorLayerGfxList.AddRange({New ConductorLayerGfx With {.Name = "A", .X = 7500.5, .Y = 2500},
                                        New ConductorLayerGfx With {.Name = "B", .X = 7501, .Y = 2501},
                                        New ConductorLayerGfx With {.Name = "C", .X = 7600, .Y = 2500.5}})
    Using dialogs As New Dialogs, form As New Main_Form
      form.Cmd_testClick(Nothing, EventArgs.Empty)
      Assert.Equal({"there are 2 objects collected", "Collected objects:" & vbCrLf & vbCrLf & "A" & vbCrLf & "B" & vbCrLf}, dialogs.Messages)
    End Using
  End Sub
End Class
