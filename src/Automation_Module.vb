Imports System.IO
Imports Microsoft.Win32
Module Automation_Module

    Public app As MGCPCB.Application
    Public doc As MGCPCB.Document
    Public comps As MGCPCB.Components
    Public comp As MGCPCB.Component
    Public side As Integer
    Public both_sides As Boolean
    Public checked_items As Boolean

    Public test_dir As Integer

    Public reflist_to_show As New ArrayList
    Public jtag_comps As New ArrayList
    Public tp_parts As New ArrayList

    Public mskeng As MASKENGINEAUTOMATIONCONTROLLERLib.MaskEngine
    Public msk As MASKENGINEAUTOMATIONCONTROLLERLib.Mask
    Public shps As MASKENGINEAUTOMATIONCONTROLLERLib.Shapes
    Public shp As MASKENGINEAUTOMATIONCONTROLLERLib.Shape


    Public mskout As MASKENGINEAUTOMATIONCONTROLLERLib.Mask
    Public shpsout As MASKENGINEAUTOMATIONCONTROLLERLib.Shapes


    Public proceed As Boolean
    Public prog_id As Integer
    Public mglaunch_path As String

    Sub MGCPCB_Connect()
        Dim ldcode As Short
        Try
            ' Attaches to an already running instance whose ProgID ends in prog_id, so get_ver
            ' must have set prog_id first. If none is running, proceed becomes False and doc is
            ' left unchanged.
            app = GetObject(, "MGCPCB.ExpeditionPCBApplication." & prog_id.ToString())
        Catch ex As Exception
            proceed = False
            Exit Sub
        End Try
        doc = app.ActiveDocument
        ldcode = licenseDoc(doc)
        ' Only a return of 1 means the document is licensed. Any other code clears doc, so callers
        ' must test doc Is Nothing before using it.
        If ldcode = 1 Then
        Else
            doc = Nothing
        End If
    End Sub


    Sub MGCPCB_Disconnect()
        doc = Nothing
        app = Nothing
    End Sub
    Sub get_ver()
        Dim reg As RegistryKey
        Dim cur_ver As String
        reg = Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\MGCPCB.ExpeditionPCBApplication\CurVer", False)
        If reg Is Nothing Then
            cur_ver = "Critical registry keys are missing.  This most likely means that the Mentor Graphics "
            cur_ver = cur_ver & "tools have not been installed properly." & vbCrLf & vbCrLf
            cur_ver = cur_ver & "Try to correct that then start over. "
            MsgBox(cur_ver)
            proceed = False
        Else
            cur_ver = reg.GetValue("")
            ' InStrRev gives the 1-based position of the last "." and Substring is 0-based, so
            ' this keeps only the text after the dot. For "A.B.12", InStrRev is 4 and Substring(4)
            ' is "12". CInt throws if that text is not numeric.
            cur_ver = cur_ver.Substring(InStrRev(cur_ver, "."))
            prog_id = CInt(cur_ver)
            reg.Close()
        End If


    End Sub

    Sub get_mglaunch()
        Dim reg As RegistryKey
        Dim cur_ver As String
        reg = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\mglaunch.exe", False)
        If reg Is Nothing Then
            cur_ver = "Critical registry keys are missing.  This most likely means that the Mentor Graphics "
            cur_ver = cur_ver & "tools have not been installed properly." & vbCrLf & vbCrLf
            cur_ver = cur_ver & "Try to correct that then start over. "
            MsgBox(cur_ver)
            proceed = False
        Else
            mglaunch_path = reg.GetValue("")
            reg.Close()
        End If
        
    End Sub




    Public Function licenseDoc(ByRef docObj As MGCPCB.Document) As Short

        ' Obtains and returns the license token id.
        ' Returns -1 if a general error occurred (an error message is displayed).
        ' Returns -2 if the license server is not running or the automation
        '   license support files are not available.
        ' Returns -3 if the document object is invalid or could not be
        '   validated with the token id.

        On Error GoTo ErrorHandler

        ' Returns 0 here, which is none of the documented codes, so callers that test for 1 treat
        ' it as a failure.
        If docObj Is Nothing Then Exit Function

        Dim intToken As Integer, intKey As Integer

        ' Validate(0) yields the key that the license server needs in order to issue a token.
        intKey = docObj.Validate(0)

        ' Create the license server and fetch a license token
        On Error GoTo ErrorLicenseServer
        Dim serverObj As Object
        serverObj = CreateObject("MGCPCBAutomationLicensing.Application")
        ' If the server object is Nothing, the result stays 0.
        If Not serverObj Is Nothing Then

            ' Switches the handler back so that a GetToken failure reports -1 rather than -2.
            On Error GoTo ErrorHandler
            intToken = serverObj.GetToken(intKey)
            ' Validate the document with the license server
            On Error GoTo ErrorDocumentValidate
            intKey = docObj.Validate(intToken)
            On Error GoTo ErrorHandler

            ' It's OK to use the pcb document object
            licenseDoc = 1
        End If
ExitHere:
        serverObj = Nothing
        Exit Function

ErrorHandler:
        Dim strError As String
        Dim intStyle As Integer
        strError = "** Error ** " & ErrorToString()
        licenseDoc = -1
' All three handlers set strError and the return code first, then share this message box.
ShowError:
        intStyle = MsgBoxStyle.Critical + MsgBoxStyle.OkOnly
        MsgBox(strError, intStyle, "Retrieving license for document")
        Resume ExitHere

ErrorLicenseServer:
        strError = "** Error ** Could not create license server object"
        licenseDoc = -2
        Resume ShowError

ErrorDocumentValidate:
        ' It is possible that the document was opened from an application
        ' that already obtained a token thus invalidating the current
        ' doc key.  This happens in EE when the document is opened as
        ' a twin document.  In constrast to previous versions, we
        ' do not record twin document modifications, so it's OK not
        ' to have the token for the twin.
        strError = "** Error ** Failed to validate document object"
        strError = strError & vbCrLf & "    License token : " & Trim(Str(intToken))
        strError = strError & vbCrLf & "    Document key  : " & Trim(Str(intKey))
        licenseDoc = -3
        Resume ShowError

    End Function


    Function save_file(ByVal tmp As String, ByVal title As String, ByVal filename As String) As Boolean
        If filename = "" Then
            With Main_Form.dlg_save
                .Title = title
                .DefaultExt = ".txt"
                .Filter = "Text Files (*.txt)|*.txt" 'Sets the available file types
                If (.ShowDialog = DialogResult.OK) Then
                    filename = .FileName
                End If
            End With
        End If
        ' Still empty when no name was passed and the save dialog was cancelled.
        If filename = "" Then
            MsgBox("You have not set a file name.  Cancelling.")
            Return False
        Else
            ' An existing file is replaced, never appended to.
            If IO.File.Exists(filename) Then
                IO.File.Delete(filename) ' Delete the existing file
            End If
            Using sw As New StreamWriter(filename, False) ' False indicates to not append to the existing file
                sw.Write(tmp)
                sw.Close()
            End Using
            Return True
        End If
    End Function


    Function read_file(ByVal file As String) As ArrayList
        Dim tmp As New ArrayList
        tmp.Clear()
        Using sr As New System.IO.StreamReader(file)
            ' An empty file gives an empty list.
            While sr.Peek <> -1
                tmp.Add(sr.ReadLine)
            End While
        End Using
        Return tmp
    End Function


    Function read_user_select_file(ByVal title As String, ByVal file As String) As ArrayList
        Dim tmp As New ArrayList
        If file = "" Then
            Main_Form.dlg_open.Title = title
            file = ""

            If (Main_Form.dlg_open.ShowDialog() = DialogResult.OK) Then
                file = Main_Form.dlg_open.FileName
            End If
        End If
        ' An empty list means no file was chosen.
        If file = "" Then Return tmp
        tmp.Clear()
        ' Index 0 is a blank entry, so file lines start at index 1 and a chosen empty file still
        ' gives Count = 1.
        tmp.Add("")
        Using sr As New System.IO.StreamReader(file)
            While sr.Peek <> -1
                tmp.Add(sr.ReadLine)
            End While
        End Using
        Return tmp
    End Function

    Function get_rotated_coordinate(ByVal x As Double, ByVal y As Double, ByVal r As Integer) As Double()
        ' rotate the coordinate clockwise (r degree) and return the new (x,y) coordinate
        '   r: rotation degree to move the point by clockwise direction
        '   returns: a new point after rotating the original point by r degree
        '            clockwise direction.
        Dim new_pt(1) As Double
        Dim rotated_x As Double
        Dim rotated_y As Double
        Dim angle As Double


        ' Converts degrees to radians. For example, r = 30 gives about 0.5236.
        angle = r * Math.PI / 180

        rotated_x = x * Math.Cos(angle) - y * Math.Sin(angle)

        ' With x = 1, y = 0 and r = 90, the result is about (0, 1). Cos(90°) leaves a residue near
        ' 6.1E-17 rather than exactly 0.
        rotated_y = x * Math.Sin(angle) + y * Math.Cos(angle)
        ReDim new_pt(1)
        new_pt(0) = rotated_x
        new_pt(1) = rotated_y
        Return new_pt
    End Function

    Sub clear_user_layer(ByVal userlayername As String, ByVal doc As MGCPCB.Document)
        Dim usergfxcol As MGCPCB.UserLayerGfxs
        Dim usertextcol As MGCPCB.UserLayerTexts

        usergfxcol = doc.UserLayerGfxs(MGCPCB.EPcbSelectionType.epcbSelectAll, userlayername, True)
        usertextcol = doc.UserLayerTexts(MGCPCB.EPcbSelectionType.epcbSelectAll, userlayername, True)
        ' Both deletes run inside one transaction so they are committed together.
        doc.TransactionStart(MGCPCB.EPcbDRCMode.epcbDRCModeDRC)
        usergfxcol.Delete()
        usertextcol.Delete()
        doc.TransactionEnd(True)
    End Sub


    Sub CreateUserLayer(ByVal UserLayerName As String, ByVal doc As MGCPCB.Document)

        Dim UserLayer As MGCPCB.UserLayer

        UserLayer = doc.FindUserLayer(UserLayerName)

        If UserLayer Is Nothing Then

            UserLayer = doc.SetupParameter.PutUserLayer(UserLayerName)

        Else
            ' An existing layer is emptied rather than recreated. It is made visible in either
            ' case.
            clear_user_layer(UserLayerName, doc)
        End If

        doc.ActiveView.DisplayControl.UserLayer(UserLayerName) = True
    End Sub

    Function rotate_ptary(ByVal ptary As Object, ByVal orient As Integer) As Object
        Dim rot_pt(1) As Double '(0) = rotated x, (1) = rotated y
        Dim i As Integer
        Select Case orient
            Case 0
            ' Orientations 0, 90, 180 and 270 return the points unchanged.
            Case 90, 180, 270
            Case Else
                ' Row 0 holds x and row 1 holds y. The array is updated in place, so the caller's
                ' array changes too. For example, orient = 45 rotates the points by 315.
                For i = 0 To UBound(ptary, 2)
                    rot_pt = get_rotated_coordinate(ptary(0, i), ptary(1, i), (360 - orient))
                    ptary(0, i) = rot_pt(0)
                    ptary(1, i) = rot_pt(1)
                Next
        End Select
        Return ptary
    End Function
End Module
