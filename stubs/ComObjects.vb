' Stand-in for Visual Basic's GetObject, which fails here when its path is left out: with no
' COM, it makes the class of the program whose ProgId fits, as CreateObject does. Being in the
' global namespace, it is found before the one of Microsoft.VisualBasic.
Public Module ComObjects
  Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
    Return CreateObject([Class])
  End Function
End Module
