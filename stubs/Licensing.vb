' Stand-in for the PCB layout editor's automation licence server, made by
' CreateObject("MGCPCBAutomationLicensing.Application"). It always refuses: no token is given.
Namespace MGCPCBAutomationLicensing

  Public Class Application
    Public Function GetToken(ByVal key As Integer) As Integer
      Throw New UnauthorizedAccessException("The licence server refuses: no automation licence is available.")
    End Function
  End Class

End Namespace
