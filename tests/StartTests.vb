Imports Microsoft.Win32

Public Class StartTests
  Const CurVer As String = "SOFTWARE\Classes\MGCPCB.ExpeditionPCBApplication\CurVer"

  <Fact>
  Sub StartReachesTheLicenceServerWhichRefuses()
    Automation_Module.doc = Nothing
    Using dialogs As New Dialogs, form As New Main_Form
      ' ShowDialog runs the form's start; Dialogs answers both message boxes, and the form ends up
      ' closed with no document kept.
      form.ShowDialog()
      Assert.Equal({"** Error ** The licence server refuses: no automation licence is available.",
                    "No licensed PCB document is open.  Open one in the PCB editor, then start over."}, dialogs.Messages)
      Assert.Null(Automation_Module.doc)
      Assert.False(form.Visible)
    End Using
  End Sub

  <Fact>
  Sub StartWithoutTheEditorsRegistryKeySaysSo()
    Automation_Module.doc = Nothing
    ' The key's default value is read before the whole key is deleted, so that Finally can put it
    ' back for the other tests whatever the assertions do.
    Dim saved = Registry.LocalMachine.OpenSubKey(CurVer).GetValue("")
    Registry.LocalMachine.DeleteSubKeyTree(CurVer)
    Try
      Using dialogs As New Dialogs, form As New Main_Form
        form.ShowDialog()
        Assert.StartsWith("Critical registry keys are missing.", dialogs.Messages(0))
        Assert.False(Automation_Module.proceed)
      End Using
    Finally
      Registry.LocalMachine.CreateSubKey(CurVer).SetValue("", saved)
    End Try
  End Sub
End Class
