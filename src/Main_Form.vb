Public Class Main_Form
  Sub New()
    InitializeComponent()
  End Sub

  Sub get_reflist_to_show(ByVal comps As MGCPCB.Components)
    ''############################################################
    ''################### Get Comp List for Check Boxes ##########
    ''############################################################
    '
    ' comp list to placed into checkbox list box
    '
    Dim comp As MGCPCB.Component = Nothing
    Dim net As MGCPCB.Net
    Dim nets As MGCPCB.Nets
    Dim pin As MGCPCB.Pin
    Dim pins As MGCPCB.Pins
    Dim all_tdi_comps As New ArrayList
    Dim all_tdo_comps As New ArrayList
    '
    reflist_to_show.Clear()
    Dim comp_name As String
    For Each comp In comps
      If comp.IsSMD() = False Then
        ' InStr returning 1 means the part name starts with "MTG"; the test is case sensitive.
        If InStr(1, comp.Name, "MTG") = 1 Then Continue For
        comp_name = comp.RefDes
        If reflist_to_show.Contains(comp_name) = False Then reflist_to_show.Add(comp_name)
      End If
    Next comp

    '
    ' next look for all nets with tdi/tdo in their name
    all_tdi_comps.Clear()
    all_tdo_comps.Clear()
    jtag_comps.Clear()
    nets = doc.Nets(MGCPCB.EPcbSelectionType.epcbSelectAll, False, "*")
    For Each net In nets
      ' only looking for comps attached on jtag nets
      '
      ' find the TDI comps
      ' Go through TDI nets and look for all comps on all pins and add to list
      ' 
      If InStr(UCase(net.Name), "TDI") > 0 Then
        pins = net.Pins(MGCPCB.EPcbSelectionType.epcbSelectAll)
        For Each pin In pins
          comp_name = pin.Component.RefDes
          If all_tdi_comps.Contains(comp_name) = False Then
            System.Diagnostics.Debug.Print("adding " & comp_name & " to the TDI comp list.")
            all_tdi_comps.Add(comp_name)
          End If
        Next pin
      End If
      ' find the TDO comps
      ' Go through TDO nets and look for all comps on all pins and add to list
      '
      If InStr(UCase(net.Name), "TDO") > 0 Then
        pins = net.Pins(MGCPCB.EPcbSelectionType.epcbSelectAll)
        For Each pin In pins
          comp_name = pin.Component.RefDes
          If all_tdo_comps.Contains(comp_name) = False Then
            System.Diagnostics.Debug.Print("adding " & comp_name & " to the TDO comp list.")
            all_tdo_comps.Add(comp_name)
          End If
        Next pin
      End If
    Next net
    ' sort them out into a unique list of comps on the jtag chain.
    '
    For Each comp_name In all_tdi_comps
      ' TDI parts are added first, then TDO parts; a part on both kinds of net is listed once.
      If jtag_comps.Contains(comp_name) = False Then jtag_comps.Add(comp_name)
    Next comp_name
    '
    For Each comp_name In all_tdo_comps
      If jtag_comps.Contains(comp_name) = False Then jtag_comps.Add(comp_name)
    Next comp_name
    '
    Debug.Print(vbCrLf & "The foloowing comps have JTAG nets attached and will be added to the JTAG Chain list.")
    For Each comp_name In jtag_comps
      Debug.Print(comp_name)
      Me.chklst_jtag_chain.Items.Add(comp_name)
    Next

    Debug.Print(vbCrLf)
    For Each comp_name In reflist_to_show
      Me.chklst_show_only.Items.Add(comp_name)
    Next comp_name
    ' Both lists are emptied once the list boxes are filled; they only hold entries again when
    ' rebuilt from the checked items.
    reflist_to_show.Clear()
    jtag_comps.Clear()
  End Sub

  ''' <summary>
  ''' Rebuilds reflist_to_show from the checked items, so it always matches the current checks
  ''' rather than adding to them.
  ''' </summary>
  Sub modify_reflist_to_show()
    '
    reflist_to_show.Clear()
    Dim comp As Object
    For Each comp In Me.chklst_show_only.CheckedItems
      reflist_to_show.Add(comp.ToString)
    Next comp
  End Sub

  ''' <summary>
  ''' Rebuilds jtag_comps from the checked JTAG chain items.
  ''' </summary>
  Sub modify_jtag_comps()
    '
    jtag_comps.Clear()
    Dim comp As Object
    For Each comp In Me.chklst_jtag_chain.CheckedItems
      jtag_comps.Add(comp.ToString)
    Next comp
  End Sub

  ''' <summary>
  ''' Lists the conductor layer objects picked in a 1 x 1 square at 7500, 2500 in the current
  ''' document unit.
  ''' </summary>
  Sub test()
    Dim obj As Object, objs As MGCPCB.Objects
    Dim zone_stack As String
    Dim x1 As Double = 7500
    Dim x2 As Double = 7501
    Dim y1 As Double = 2500
    Dim y2 As Double = 2501
    '
    objs = doc.Pick(x1, y1, x2, y2, MGCPCB.EPcbObjectClassType.epcbObjectClassConductorLayerGfx, Nothing, True, True)

    MsgBox("there are " & objs.Count & " objects collected")
    zone_stack = ""
    For Each obj In objs
      zone_stack = zone_stack & obj.Name & vbCrLf
      If obj.Name = "Placement Outline" Then MsgBox("found a placement outline")
    Next obj
    MsgBox("Collected objects:" & vbCrLf & vbCrLf & zone_stack)

  End Sub

  ''' <summary>
  ''' Reads tp_parts.txt from the program folder and replaces the contents of tp_parts.
  ''' </summary>
  Sub load_tp_parts()
    '###############################################################################
    '#################### load footprints for the tp parts #########################
    '###############################################################################
    ' zero out arraylist in case called via menu command
    Dim path As String
    Dim tp_parts_array As ArrayList
    path = System.Windows.Forms.Application.StartupPath & "\"
    Dim tp_part_ctr As Int32
    Dim file As String
    file = path & "tp_parts.txt"
    tp_parts_array = read_file(file)
    ' Cleared first so that a second call does not add duplicate entries.
    Automation_Module.tp_parts.Clear()
    For tp_part_ctr = 0 To tp_parts_array.Count - 1
      Automation_Module.tp_parts.Add(tp_parts_array(tp_part_ctr))
    Next tp_part_ctr
  End Sub
  ''' <summary>
  ''' Draws each part's assembly outline onto the user layer ARX_COMP_MASK_ plus the module value of
  ''' side, clearing that layer first.
  ''' </summary>
  Sub draw_testpoint_keepouts()
    ''###################################################
    ''### draw testpoint keepout for manual placement ###
    ''###################################################
    Dim usrlyr As MGCPCB.UserLayer = Nothing
    Dim pt_array As Object
    Dim comp As MGCPCB.Component
    Dim comps As MGCPCB.Components
    Dim unit_type As Integer
    Dim extrem As MGCPCB.Extrema
    Dim bd_otline As MGCPCB.BoardOutline
    Dim fab As MGCPCB.FabricationLayerGfx
    Dim fabs As MGCPCB.FabricationLayerGfxs
    Dim geom As MGCPCB.Geometry
    Dim user_layer_gfx As MGCPCB.UserLayerGfx
    Dim user_layers As MGCPCB.UserLayers
    Dim add_layer_flag As Boolean
    Dim width As Int32
    Dim pt_ctr As Int32
    Dim comp_ctr As Int32
    '
    pb_status.Minimum = 0
    '
    comp_ctr = 0  ' zero out the progress bar counter
    ' The document unit is switched to mils so that epcbUnitCurrent and the mask engine's mils
    ' setting describe the same numbers; it is put back at the end.
    unit_type = doc.CurrentUnit
    doc.CurrentUnit = MGCPCB.EPcbUnit.epcbUnitMils
    bd_otline = doc.BoardOutline
    extrem = bd_otline.Extrema
    ' A board wider than tall gives 0, e.g. 8000 x 5000 mils; a square or taller board gives 1.
    If extrem.MaxX - extrem.MinX > extrem.MaxY - extrem.MinY Then
      test_dir = 0 'The up and down orientation is not used. will use rt/lf for comps, too thin to be wide
    Else
      test_dir = 1
    End If
    '
    user_layers = doc.UserLayers
    add_layer_flag = False
    For Each usrlyr In user_layers
      If usrlyr.Name = "ARX_COMP_MASK_" & side Then add_layer_flag = True
    Next usrlyr
    '
    If add_layer_flag = False Then
      CreateUserLayer("ARX_COMP_MASK_" & side, doc)
    End If
    '
    '######################################################
    '#### First clear the layer for the specific side  ####
    '######################################################
    '
    For Each usrlyr In user_layers
      If usrlyr.Name = "ARX_COMP_MASK_" & side Then
        clear_user_layer(usrlyr.Name, doc)
        Exit For
      End If
    Next usrlyr
    '########################################################################
    '######### next, draw all part outlines using mask engine ###############
    '########################################################################
    pb_status.Minimum = 0
    pb_status.Step = 1
    mskeng = Nothing
    mskeng = CreateObject("MGCPCBEngines.MaskEngine." & prog_id.ToString, "")

    mskeng.Resolution = MASKENGINEAUTOMATIONCONTROLLERLib.EMaskEngineResolutionUnit.emeResolutionUnit1nm
    mskeng.CurrentUnit = MASKENGINEAUTOMATIONCONTROLLERLib.EMaskEngineUnit.emeUnitMils
    Automation_Module.msk = mskeng.Masks.Add
    shps = msk.Shapes
    ' will check in the keool outs after all TPs are removed.
    mskout = mskeng.Masks.Add
    shpsout = mskout.Shapes
    shpsout.Delete()
    ' make sure mask is blank
    comps = doc.Components(MGCPCB.EPcbSelectionType.epcbSelectAll, MGCPCB.EPcbComponentType.epcbCompGeneral, _
  MGCPCB.EPcbCelltype.epcbCelltypePackage, "*")
    '
    '
    pb_status.Maximum = comps.Count
    ' The loop processes clicks, so what starts a drawing or sets its side is off until it ends.
    Me.cmd_go.Enabled = False
    Me.grp_select_side.Enabled = False
    For Each comp In comps
      ' side 1 selects top-side parts; any other value selects the bottom side.
      If side = 1 Then
        If comp.Side <> MGCPCB.EPcbSide.epcbSideTop Then GoTo next_comp ' find only the top side comps
      Else
        If comp.Side = MGCPCB.EPcbSide.epcbSideTop Then GoTo next_comp ' find only the bottom side comps
      End If
      ' Empty the shapes for each part, otherwise every earlier part would be drawn again on the
      ' layer.
      shps.Delete()
      '#############################################################################
      '## use the placement and mechanial outlines for the MASK_TOP and MASK_BOT  ##
      '#############################################################################
      fabs = comp.Fabrications(MGCPCB.EPcbFabricationType.epcbFabAll, MGCPCB.EPcbSelectionType.epcbSelectAll, _
                               MGCPCB.EPcbSide.epcbSideTopOrBottom)  '----------- Won't work Get fabrication gfx for only one side

      For Each fab In fabs
        ' Only assembly outlines are used; every other fabrication type is skipped.
        If fab.Type <> MGCPCB.EPcbFabricationType.epcbFabAssembly Then GoTo next_fab
        geom = fab.Geometry
        pt_array = geom.PointsArray(MGCPCB.EPcbUnit.epcbUnitCurrent)
        ' PointsArray is two-dimensional with points along the second dimension, so UBound + 1 is
        ' the point count, e.g. UBound 4 gives 5 points.
        pt_ctr = UBound(pt_array, 2) + 1
        If geom.IsClosed = True Then
          shps.AddByPointsArray(pt_ctr, pt_array, True, MASKENGINEAUTOMATIONCONTROLLERLib.EMaskEngineUnit.emeUnitCurrent)
        Else
          width = geom.LineWidth(MGCPCB.EPcbUnit.epcbUnitCurrent)
          ' A zero-width open line would give a path with no area, so it is drawn at least 1 mil
          ' wide.
          If width = 0 Then width = 1   ' make min drawing width 1 mil
          shps.AddByPath(pt_ctr, pt_array, width, True, MASKENGINEAUTOMATIONCONTROLLERLib.EMaskEngineOversizeType.emeOversizeTypeRound, MASKENGINEAUTOMATIONCONTROLLERLib.EMaskEngineUnit.emeUnitCurrent)
        End If
next_fab:
      Next fab
      ' ORing the mask with itself merges the overlapping outlines of one part into a single union
      ' before it is copied to the user layer.
      msk.BooleanOp(MASKENGINEAUTOMATIONCONTROLLERLib.EMaskEngineBooleanOp.emeBooleanOpOR, msk)
      '#################################################################################
      '#### draw the part on the user layer                                        #####
      '#################################################################################
      msk.AbsorbHoles()
      For Each shp In msk.Shapes
        pt_array = shp(MASKENGINEAUTOMATIONCONTROLLERLib.EMaskEngineUnit.emeUnitCurrent)
        ' usrlyr still points at the layer matched by the Exit For in the clearing loop above, so
        ' that loop must keep running before this one and must stop on the match.
        user_layer_gfx = doc.PutUserLayerGfx(usrlyr, 0.0#, UBound(pt_array, 2) + 1, pt_array, False, Nothing, MGCPCB.EPcbUnit.epcbUnitCurrent)
      Next shp
' Skipped parts still jump here so the progress bar steps once per part and ends at Maximum.
next_comp:

      pb_status.PerformStep()
      ' Clicks are processed during the loop, so another handler can run before this one returns.
      Application.DoEvents()
    Next comp
    Me.cmd_go.Enabled = True
    Me.grp_select_side.Enabled = True
    '
    pb_status.Value = 0
    doc.CurrentUnit = unit_type
  End Sub
  ''' <summary>
  ''' Sets the required number of test points to 0 for every net named in the file the user picks.
  ''' </summary>
  Sub update_from_file()
    Dim reflst As ArrayList ' holds the net names read from the file
    '
    Dim net As MGCPCB.Net
    '
    close_window("Test Point Assignment")

    reflst = Automation_Module.read_user_select_file("Select the file with no TP nets in it:", "")
    ' ArrayList.Remove drops only the first "" and the first " "; further blank lines stay and
    ' find no net.
    reflst.Remove("")
    reflst.Remove(" ")

    ' Names with no matching net are skipped without notice.
    For Each item As String In reflst
      net = doc.FindNet(item)
      If net IsNot Nothing Then
        net.RequiredNumberOfTestPoints = 0
      End If
    Next item

  End Sub

  ''' <summary>
  ''' Sets side and both_sides from the "Test Point Side" radio buttons: 1 is the top side, 2 the
  ''' bottom side, and Both draws side 1 and then side 2.
  ''' </summary>
  Sub evaluate_side_to_test_radio_buttons()
    both_sides = Me.rb_both.Checked
    If Me.rb_bottom.Checked Then
      side = 2
    Else
      side = 1
    End If
  End Sub
  ''' <summary>
  ''' Sets each net's required number of test points: none where the net has at least the minimum
  ''' number of vias or a pin on a checked part, else one. Then draws the keepouts of the chosen side.
  ''' </summary>
  Sub go()
    ''###################################################
    ''### assign the test points needed on each net   ###
    ''###################################################
    Dim min_vias As Int32
    Dim net As MGCPCB.Net
    Dim nets As MGCPCB.Nets
    Dim pin As MGCPCB.Pin
    Dim needs_tp As Boolean
    '
    If Not Int32.TryParse(Me.txt_min_vias.Text, min_vias) Then
      MsgBox("Please enter the minimum number of vias on a net so that it doesn't need a Test Point.")
      Exit Sub
    End If
    ' The lists' SelectedIndexChanged fires before the check changes, so take the form as it is now.
    evaluate_side_to_test_radio_buttons()
    modify_reflist_to_show()
    modify_jtag_comps()
    close_window("Test Point Assignment")
    '
    nets = doc.Nets(MGCPCB.EPcbSelectionType.epcbSelectAll, False, "*")
    pb_status.Minimum = 0
    pb_status.Maximum = nets.Count
    pb_status.Step = 1
    For Each net In nets
      ' Enough vias to probe, or a pin on a checked through-hole or JTAG chain part: no test point.
      needs_tp = net.Vias(MGCPCB.EPcbSelectionType.epcbSelectAll).Count < min_vias
      For Each pin In net.Pins(MGCPCB.EPcbSelectionType.epcbSelectAll)
        If reflist_to_show.Contains(pin.Component.RefDes) Or jtag_comps.Contains(pin.Component.RefDes) Then needs_tp = False
      Next pin
      If needs_tp Then
        net.RequiredNumberOfTestPoints = 1
      Else
        net.RequiredNumberOfTestPoints = 0
      End If
      pb_status.PerformStep()
    Next net
    pb_status.Value = 0
    '
    ' Both draws the top side first, then the bottom side.
    If both_sides Then
      side = 1
      draw_testpoint_keepouts()
      side = 2
    End If
    draw_testpoint_keepouts()
  End Sub

  ''########################################################################################################
  ''########################################################################################################
  ''########################################################################################################
  ''################# BUTTON CLICK SUBROUTINES #############################################################
  Sub Main_FormLoad(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs)
    proceed = True
    get_ver()
    If proceed Then MGCPCB_Connect()
    If doc Is Nothing Then
      MsgBox("No licensed PCB document is open.  Open one in the PCB editor, then start over.")
      Me.Close()
      Exit Sub
    End If
    Me.lbl_show_only.Text = "Through-hole parts: their nets can be probed at the pins."
    Me.lbl_jtag_chain.Text = "Parts on the JTAG chain: their nets are tested through it."
    Me.rb_top.Checked = True
    get_reflist_to_show(doc.Components(MGCPCB.EPcbSelectionType.epcbSelectAll, MGCPCB.EPcbComponentType.epcbCompGeneral, _
  MGCPCB.EPcbCelltype.epcbCelltypePackage, "*"))
  End Sub
  Sub Cmd_quitClick(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs)
    Me.Close()
  End Sub
  Sub Chk_check_allCheckedChanged(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs)
    Dim i As Int32
    If Me.chk_check_all.Checked Then
      For i = 0 To Me.chklst_show_only.Items.Count - 1
        Me.chklst_show_only.SetItemChecked(i, True)
      Next i
    Else
      For i = 0 To Me.chklst_show_only.Items.Count - 1
        Me.chklst_show_only.SetItemChecked(i, False)
      Next i
    End If
  End Sub
  Sub Cmd_goClick(ByVal sender As System.Object, _
                     ByVal e As System.EventArgs)
    Me.go()
  End Sub
  Sub Chklst_show_onlySelectedIndexChanged(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs)
    modify_reflist_to_show()
  End Sub


  Sub Cmd_testClick(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs)
    test()
  End Sub

  Sub Rb_topCheckedChanged(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs)
    evaluate_side_to_test_radio_buttons()
  End Sub

  Sub Rb_bothCheckedChanged(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs)
    evaluate_side_to_test_radio_buttons()
  End Sub

  Sub Rb_bottomCheckedChanged(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs)
    evaluate_side_to_test_radio_buttons()
  End Sub

  Sub Cmd_test_point_keepoutsClick(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs)
    ' Top is drawn first, then bottom; side is left at 2 afterwards.
    side = 1
    draw_testpoint_keepouts()
    side = 2
    draw_testpoint_keepouts()
  End Sub
  Sub Cmd_update_from_fileClick(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs)
    update_from_file()
  End Sub

End Class
