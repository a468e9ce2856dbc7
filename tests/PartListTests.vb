Imports MGCPCB

Public Class PartListTests
  <Fact>
  Sub ListsHoldThroughHoleAndJtagChainPartsOnceAndToggleChecksThemAll()
    Dim doc = Board.Open()
    ' H1 is through-hole like J1 and J2 but is named MTG_HOLE, and the list below leaves it out.
    Dim j1 = AddPart("J1"), j2 = AddPart("J2"), h1 = AddPart("H1", "MTG_HOLE")
    Dim u1 = AddPart("U1", smd:=True), u2 = AddPart("U2", smd:=True), u3 = AddPart("U3", smd:=True)
    ' U1 comes twice on one net, U2 is on two nets and tdo_1 is in lower case, yet each part shows
    ' once, and GND's U3 not at all.
    AddNet("JTAG_TDI", 0, u1, u2, u1)
    AddNet("tdo_1", 0, u2, j1)
    AddNet("GND", 0, u1, u3)
    Using form As New Main_Form
      form.get_reflist_to_show(doc.Components(EPcbSelectionType.epcbSelectAll, EPcbComponentType.epcbCompGeneral, _
                                              EPcbCelltype.epcbCelltypePackage, "*"))
      Dim show_only = Find(Of CheckedListBox)(form, "chklst_show_only")
      Assert.Equal({"J1", "J2"}, show_only.Items.Cast(Of String)())
      Assert.Equal({"J1", "U1", "U2"}, Find(Of CheckedListBox)(form, "chklst_jtag_chain").Items.Cast(Of String)())

      Dim check_all = Find(Of CheckBox)(form, "chk_check_all")
      ' Checking this box checks every item of the through-hole list, and clearing it unchecks
      ' them all.
      check_all.Checked = True
      Assert.Equal(2, show_only.CheckedItems.Count)
      check_all.Checked = False
      Assert.Equal(0, show_only.CheckedItems.Count)
    End Using
  End Sub
End Class
