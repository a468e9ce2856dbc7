' A stand-in board behind the licence check: get_ver sets prog_id as the start does, and doc is a
' stand-in Document that each test fills.
Imports MGCPCB

Module Board
  Function Open() As Document
    Automation_Module.get_ver()
    Automation_Module.doc = New Document
    Return Automation_Module.doc
  End Function

  Function AddPart(ByVal refdes As String, Optional ByVal name As String = "PART", _
                   Optional ByVal side As EPcbSide = EPcbSide.epcbSideTop, Optional ByVal smd As Boolean = False) As Component
    Dim comp As New Component With {.RefDes = refdes, .Name = name, .Side = side, .SMD = smd}
    Automation_Module.doc.ComponentList.Add(comp)
    Return comp
  End Function

  Function AddNet(ByVal name As String, ByVal vias As Integer, ByVal ParamArray parts() As Component) As Net
    Dim net As New Net With {.Name = name, .RequiredNumberOfTestPoints = 5}
    net.ViaList.AddRange(Enumerable.Range(1, vias).Select(Function(i) New Via))
    net.PinList.AddRange(parts.Select(Function(p) New Pin With {.Component = p}))
    Automation_Module.doc.NetList.Add(net)
    Return net
  End Function

  ' Adds an outline of the fabrication type to the part and gives back its points, which differ
  ' from those of every other outline of the board.
  Function AddOutline(ByVal comp As Component, ByVal type As EPcbFabricationType, ByVal closed As Boolean) As Double(,)
    Dim x As Double = Automation_Module.doc.ComponentList.IndexOf(comp) * 1000 + comp.FabricationList.Count * 100
    Dim points As Double(,) = {{x, x + 50, x + 50, x}, {0, 0, 50, 50}}
    comp.FabricationList.Add(New FabricationLayerGfx With {.Type = type, .Geometry = New Geometry With {.Points = points, .IsClosed = closed}})
    Return points
  End Function

  Function Find(Of T As Control)(ByVal form As Main_Form, ByVal name As String) As T
    Return CType(form.Controls.Find(name, True)(0), T)
  End Function

  Function LayerPoints(ByVal layer As String) As List(Of Object)
    Return Automation_Module.doc.UserLayerGfxList.Where(Function(g) g.Layer.Name = layer).Select(Function(g) g.Points).ToList()
  End Function
End Module
