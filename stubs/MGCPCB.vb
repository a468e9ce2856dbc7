' Stand-in for the PCB layout editor's automation API (namespace MGCPCB). The editor is a CAD
' host that is not rebuilt here: its Document keeps the board in plain lists that a test or a
' try fills, and does just what the Test Point Helper calls.
Namespace MGCPCB

  Public Enum EPcbSelectionType
    epcbSelectAll
  End Enum

  Public Enum EPcbComponentType
    epcbCompGeneral
  End Enum

  Public Enum EPcbCelltype
    epcbCelltypePackage
  End Enum

  Public Enum EPcbUnit
    epcbUnitCurrent
    epcbUnitMils
    epcbUnitMM
  End Enum

  Public Enum EPcbSide
    epcbSideTop
    epcbSideBottom
    epcbSideTopOrBottom
  End Enum

  Public Enum EPcbFabricationType
    epcbFabAll
    epcbFabAssembly
    epcbFabSilkscreen
  End Enum

  Public Enum EPcbDRCMode
    epcbDRCModeDRC
  End Enum

  Public Enum EPcbObjectClassType
    epcbObjectClassConductorLayerGfx
  End Enum

  ''' <summary>
  ''' A live view of the board: each Count and For Each reads the list it was made from anew.
  ''' </summary>
  Public Class LiveList(Of T)
    Implements IEnumerable(Of T)
    Private ReadOnly items As IEnumerable(Of T)

    Public Sub New(ByVal items As IEnumerable(Of T))
      Me.items = items
    End Sub

    Public ReadOnly Property Count As Integer
      Get
        Return items.Count()
      End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
      Return items.ToList().GetEnumerator()
    End Function

    Private Function GetObjectEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  <ProgId("MGCPCB.ExpeditionPCBApplication.1")>
  Public Class Application
    Public ActiveDocument As New Document
  End Class

  Public Class Document
    Public ComponentList As New List(Of Component)
    Public NetList As New List(Of Net)
    Public ConductorLayerGfxList As New List(Of ConductorLayerGfx)
    Public UserLayerList As New List(Of UserLayer)
    Public UserLayerGfxList As New List(Of UserLayerGfx)
    Public CurrentUnit As EPcbUnit = EPcbUnit.epcbUnitMils
    Public ReadOnly BoardOutline As New BoardOutline
    Public ReadOnly SetupParameter As New SetupParameter(UserLayerList)
    Public ReadOnly ActiveView As New View

    ''' <summary>
    ''' Validate(0) gives the key that a licence server turns into a token. This stand-in accepts
    ''' no token.
    ''' </summary>
    Public Function Validate(ByVal token As Integer) As Integer
      If token <> 0 Then Throw New UnauthorizedAccessException("The stand-in PCB document accepts no licence token.")
      Return GetHashCode()
    End Function

    Public Function Components(ByVal selection As EPcbSelectionType, ByVal type As EPcbComponentType, _
                               ByVal celltype As EPcbCelltype, ByVal pattern As String) As Components
      Return New Components(ComponentList)
    End Function

    Public Function Nets(ByVal selection As EPcbSelectionType, ByVal flag As Boolean, ByVal pattern As String) As Nets
      Return New Nets(NetList)
    End Function

    Public Function FindNet(ByVal name As String) As Net
      Return NetList.Find(Function(n) n.Name = name)
    End Function

    ''' <summary>
    ''' The conductor-layer objects that lie in the rectangle from (x1, y1) to (x2, y2).
    ''' </summary>
    Public Function Pick(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, _
                         ByVal type As EPcbObjectClassType, ByVal layers As Object, _
                         ByVal flag1 As Boolean, ByVal flag2 As Boolean) As Objects
      Return New Objects(ConductorLayerGfxList.Where(Function(o) o.X >= x1 And o.X <= x2 And o.Y >= y1 And o.Y <= y2))
    End Function

    Public Function UserLayers() As UserLayers
      Return New UserLayers(UserLayerList)
    End Function

    Public Function FindUserLayer(ByVal name As String) As UserLayer
      Return UserLayerList.Find(Function(l) l.Name = name)
    End Function

    Public Function UserLayerGfxs(ByVal selection As EPcbSelectionType, ByVal layer As String, ByVal flag As Boolean) As UserLayerGfxs
      Return New UserLayerGfxs(UserLayerGfxList, layer)
    End Function

    Public Function UserLayerTexts(ByVal selection As EPcbSelectionType, ByVal layer As String, ByVal flag As Boolean) As UserLayerTexts
      Return New UserLayerTexts
    End Function

    ''' <summary>
    ''' Keeps a graphic with its points on the layer.
    ''' </summary>
    Public Function PutUserLayerGfx(ByVal layer As UserLayer, ByVal width As Double, ByVal count As Integer, _
                                    ByVal points As Object, ByVal filled As Boolean, ByVal comp As Component, _
                                    ByVal unit As EPcbUnit) As UserLayerGfx
      Dim gfx As New UserLayerGfx With {.Layer = layer, .Points = points}
      UserLayerGfxList.Add(gfx)
      Return gfx
    End Function

    ' Changes take effect at once: the stand-in keeps no undo.
    Public Sub TransactionStart(ByVal mode As EPcbDRCMode)
    End Sub

    Public Sub TransactionEnd(ByVal commit As Boolean)
    End Sub
  End Class

  Public Class Components
    Inherits LiveList(Of Component)
    Public Sub New(ByVal items As IEnumerable(Of Component))
      MyBase.New(items)
    End Sub
  End Class

  Public Class Component
    Public RefDes As String
    Public Name As String
    Public Side As EPcbSide = EPcbSide.epcbSideTop
    Public SMD As Boolean
    Public FabricationList As New List(Of FabricationLayerGfx)

    Public Function IsSMD() As Boolean
      Return SMD
    End Function

    Public Function Fabrications(ByVal type As EPcbFabricationType, ByVal selection As EPcbSelectionType, _
                                 ByVal side As EPcbSide) As FabricationLayerGfxs
      Return New FabricationLayerGfxs(FabricationList)
    End Function
  End Class

  Public Class Nets
    Inherits LiveList(Of Net)
    Public Sub New(ByVal items As IEnumerable(Of Net))
      MyBase.New(items)
    End Sub
  End Class

  Public Class Net
    Public Name As String
    Public RequiredNumberOfTestPoints As Integer
    Public PinList As New List(Of Pin)
    Public ViaList As New List(Of Via)

    Public Function Pins(ByVal selection As EPcbSelectionType) As Pins
      Return New Pins(PinList)
    End Function

    Public Function Vias(ByVal selection As EPcbSelectionType) As Vias
      Return New Vias(ViaList)
    End Function
  End Class

  Public Class Pins
    Inherits LiveList(Of Pin)
    Public Sub New(ByVal items As IEnumerable(Of Pin))
      MyBase.New(items)
    End Sub
  End Class

  Public Class Pin
    Public Component As Component
  End Class

  Public Class Vias
    Inherits LiveList(Of Via)
    Public Sub New(ByVal items As IEnumerable(Of Via))
      MyBase.New(items)
    End Sub
  End Class

  ''' <summary>
  ''' A via of a net; the Test Point Helper only counts them.
  ''' </summary>
  Public Class Via
  End Class

  Public Class Objects
    Inherits LiveList(Of Object)
    Public Sub New(ByVal items As IEnumerable(Of Object))
      MyBase.New(items)
    End Sub
  End Class

  ''' <summary>
  ''' A named graphic on a conductor layer at one point of the board.
  ''' </summary>
  Public Class ConductorLayerGfx
    Public Name As String
    Public X As Double
    Public Y As Double
  End Class

  Public Class BoardOutline
    Public ReadOnly Extrema As New Extrema
  End Class

  Public Class Extrema
    Public MinX As Double
    Public MaxX As Double
    Public MinY As Double
    Public MaxY As Double
  End Class

  Public Class FabricationLayerGfxs
    Inherits LiveList(Of FabricationLayerGfx)
    Public Sub New(ByVal items As IEnumerable(Of FabricationLayerGfx))
      MyBase.New(items)
    End Sub
  End Class

  Public Class FabricationLayerGfx
    Public Type As EPcbFabricationType
    Public Geometry As New Geometry
  End Class

  ''' <summary>
  ''' Points are a Double array: row 0 holds x and row 1 holds y, one column a point.
  ''' </summary>
  Public Class Geometry
    Public Points As Double(,)
    Public IsClosed As Boolean
    Public Width As Double

    Public Function PointsArray(ByVal unit As EPcbUnit) As Object
      Return Points
    End Function

    Public Function LineWidth(ByVal unit As EPcbUnit) As Double
      Return Width
    End Function
  End Class

  Public Class SetupParameter
    Private ReadOnly layers As List(Of UserLayer)

    Public Sub New(ByVal layers As List(Of UserLayer))
      Me.layers = layers
    End Sub

    Public Function PutUserLayer(ByVal name As String) As UserLayer
      Dim layer As New UserLayer With {.Name = name}
      layers.Add(layer)
      Return layer
    End Function
  End Class

  Public Class View
    Public ReadOnly DisplayControl As New DisplayControl
  End Class

  Public Class DisplayControl
    Private ReadOnly shown As New Dictionary(Of String, Boolean)

    Public Property UserLayer(ByVal name As String) As Boolean
      Get
        Return shown.ContainsKey(name) AndAlso shown(name)
      End Get
      Set(ByVal value As Boolean)
        shown(name) = value
      End Set
    End Property
  End Class

  Public Class UserLayers
    Inherits LiveList(Of UserLayer)
    Public Sub New(ByVal items As IEnumerable(Of UserLayer))
      MyBase.New(items)
    End Sub
  End Class

  Public Class UserLayer
    Public Name As String
  End Class

  Public Class UserLayerGfx
    Public Layer As UserLayer
    Public Points As Object
  End Class

  Public Class UserLayerGfxs
    Inherits LiveList(Of UserLayerGfx)
    Private ReadOnly list As List(Of UserLayerGfx)
    Private ReadOnly layer As String

    Public Sub New(ByVal list As List(Of UserLayerGfx), ByVal layer As String)
      MyBase.New(list.Where(Function(g) g.Layer.Name = layer))
      Me.list = list
      Me.layer = layer
    End Sub

    Public Sub Delete()
      list.RemoveAll(Function(g) g.Layer.Name = layer)
    End Sub
  End Class

  ''' <summary>
  ''' A layer's texts: nothing that the Test Point Helper runs puts any, so there are none to
  ''' delete.
  ''' </summary>
  Public Class UserLayerTexts
    Public Sub Delete()
    End Sub
  End Class

End Namespace
