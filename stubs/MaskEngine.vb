' Stand-in for the PCB layout editor's mask engine (namespace MASKENGINEAUTOMATIONCONTROLLERLib),
' a part of the CAD host that is not rebuilt here: its shapes keep the points they are given,
' and its boolean operations leave them as they are.
Namespace MASKENGINEAUTOMATIONCONTROLLERLib

  Public Enum EMaskEngineResolutionUnit
    emeResolutionUnit1nm
  End Enum

  Public Enum EMaskEngineUnit
    emeUnitCurrent
    emeUnitMils
  End Enum

  Public Enum EMaskEngineOversizeType
    emeOversizeTypeRound
  End Enum

  Public Enum EMaskEngineBooleanOp
    emeBooleanOpOR
  End Enum

  <ProgId("MGCPCBEngines.MaskEngine.1")>
  Public Class MaskEngine
    Public Resolution As EMaskEngineResolutionUnit
    Public CurrentUnit As EMaskEngineUnit
    Public ReadOnly Masks As New Masks
  End Class

  Public Class Masks
    Public Function Add() As Mask
      Return New Mask
    End Function
  End Class

  Public Class Mask
    Public ReadOnly Shapes As New Shapes

    Public Sub BooleanOp(ByVal op As EMaskEngineBooleanOp, ByVal other As Mask)
    End Sub

    Public Sub AbsorbHoles()
    End Sub
  End Class

  Public Class Shapes
    Implements IEnumerable
    Private ReadOnly list As New List(Of Shape)

    Public Sub AddByPointsArray(ByVal count As Integer, ByVal points As Object, ByVal filled As Boolean, _
                                ByVal unit As EMaskEngineUnit)
      list.Add(New Shape(points))
    End Sub

    Public Sub AddByPath(ByVal count As Integer, ByVal points As Object, ByVal width As Double, ByVal filled As Boolean, _
                         ByVal oversize As EMaskEngineOversizeType, ByVal unit As EMaskEngineUnit)
      list.Add(New Shape(points))
    End Sub

    Public Sub Delete()
      list.Clear()
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
      Return list.GetEnumerator()
    End Function
  End Class

  Public Class Shape
    Private ReadOnly points As Object

    Public Sub New(ByVal points As Object)
      Me.points = points
    End Sub

    ''' <summary>
    ''' The unit is not used here: the points come back just as they were added, whereas the mask
    ''' engine gives a shape's points in the unit asked for.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal unit As EMaskEngineUnit) As Object
      Get
        Return points
      End Get
    End Property
  End Class

End Namespace
