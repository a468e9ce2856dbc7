Imports MGCPCB

Public Class GoTests
  ' Nets: enough vias, a pin on a checked through-hole part, a pin on a checked JTAG chain part, none of these.
  Private top_outline As Double(,)

  Private Function OpenBoard(ByVal form As Main_Form) As Net()
    Dim doc = Board.Open()
    Dim j1 = AddPart("J1"), j2 = AddPart("J2", side:=EPcbSide.epcbSideBottom)
    Dim u1 = AddPart("U1", smd:=True), u2 = AddPart("U2", smd:=True)
    top_outline = AddOutline(j1, EPcbFabricationType.epcbFabAssembly, True)
    AddOutline(j2, EPcbFabricationType.epcbFabAssembly, True)
    Dim nets = {AddNet("VIAS", 2, u2), AddNet("TH", 1, j1, u2), AddNet("U1_TDI", 0, u1), AddNet("NONE", 1, u2)}
    form.get_reflist_to_show(doc.Components(EPcbSelectionType.epcbSelectAll, EPcbComponentType.epcbCompGeneral, _
                                            EPcbCelltype.epcbCelltypePackage, "*"))
    Find(Of CheckedListBox)(form, "chklst_show_only").SetItemChecked(0, True)
    Find(Of CheckedListBox)(form, "chklst_jtag_chain").SetItemChecked(0, True)
    Return nets
  End Function

  <Fact>
  Sub GoSetsEachNetsTestPointsAndDrawsTheChosenSidesKeepouts()
    Using form As New Main_Form
      Dim nets = OpenBoard(form)
      Find(Of TextBox)(form, "txt_min_vias").Text = "2"
      Find(Of RadioButton)(form, "rb_top").Checked = True
      form.Cmd_goClick(Nothing, EventArgs.Empty)
      Assert.Equal({0, 0, 0, 1}, nets.Select(Function(n) n.RequiredNumberOfTestPoints))
      Assert.Equal({top_outline}, LayerPoints("ARX_COMP_MASK_1"))
      Assert.Empty(LayerPoints("ARX_COMP_MASK_2"))
    End Using
  End Sub

  <Fact>
  Sub GoWithBothSidesDrawsTopAndBottomKeepouts()
    Using form As New Main_Form
      OpenBoard(form)
      Find(Of TextBox)(form, "txt_min_vias").Text = "2"
      Find(Of RadioButton)(form, "rb_both").Checked = True
      form.Cmd_goClick(Nothing, EventArgs.Empty)
      Assert.Equal(1, LayerPoints("ARX_COMP_MASK_1").Count)
      Assert.Equal(1, LayerPoints("ARX_COMP_MASK_2").Count)
    End Using
  End Sub

  <Fact>
  Sub SideAndGoClickedWhileKeepoutsAreDrawnChangeNoOutline()
    Using form As New Main_Form
      OpenBoard(form)
      ' Shown without its start, which the licence server would end, so that its buttons take clicks.
      RemoveHandler form.Load, AddressOf form.Main_FormLoad
      form.Show()
      Find(Of TextBox)(form, "txt_min_vias").Text = "2"
      Find(Of RadioButton)(form, "rb_both").Checked = True
      Dim go = Find(Of Button)(form, "cmd_go")
      Dim bottom = Find(Of RadioButton)(form, "rb_bottom")
      ' These clicks come at the top side's first drawing step, as clicks do while the loop runs.
      ' A click reaches only a control that can take it, which Mono's RadioButton.PerformClick
      ' doesn't check.
      form.BeginInvoke(New MethodInvoker(Sub()
                                           If bottom.CanSelect Then bottom.PerformClick()
                                           go.PerformClick()
                                         End Sub))
      go.PerformClick()
      Assert.Equal({top_outline}, LayerPoints("ARX_COMP_MASK_1"))
      Assert.Equal(1, LayerPoints("ARX_COMP_MASK_2").Count)
      Assert.True(go.Enabled And bottom.Enabled)
    End Using
  End Sub

  <Fact>
  Sub GoWithoutMinimumViasAsksForItAndChangesNoNet()
    Using dialogs As New Dialogs, form As New Main_Form
      Dim nets = OpenBoard(form)
      form.Cmd_goClick(Nothing, EventArgs.Empty)
      Assert.Equal({"Please enter the minimum number of vias on a net so that it doesn't need a Test Point."}, dialogs.Messages)
      Assert.All(nets, Sub(n) Assert.Equal(5, n.RequiredNumberOfTestPoints))
    End Using
  End Sub
End Class
