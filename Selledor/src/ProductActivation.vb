''' <summary>
''' Decides at start-up whether the add-in runs licensed or in demo mode, using a registration code
''' kept in the registry. ProductInit maps that code onto the licensed, demo and registered flags,
''' and returns True at once if today's date matches the stored date. Otherwise it records a drive
''' serial once, then runs the external license wizard through LaunchLicenseWizard, which blocks
''' until the wizard exits and then re-reads the code. The first run also shows help and may show a
''' demo prompt, while later successful runs store today's date so the rest of the day skips the
''' wizard.
''' </summary>
Module ProductActivation

    Public fso, drv As Object, HDSerialNumber As String

    Public Sub LaunchLicenseWizard()
        ' The path is the registry folder value with the executable name appended; waiting for
        ' exit ensures the Reg value read next is the one the wizard wrote.
        Process.Start(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_LicPath, "GCL_OnlinePath", Nothing) & "DrataTro_QLM.exe").WaitForExit()
        ' Code 0 means unlicensed demo, 1, 2 and 4 mean licensed, and 8 means demo but registered;
        ' any other code leaves the flags unchanged.
        Select Case CInt(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_LicPath, "Reg", Nothing))
            Case 0 : ThisAddin.ProductIsLicensed = False : DemoMode = True : Ribbon2.addinRegisteredOk = False
            Case 1, 2, 4 : ThisAddin.ProductIsLicensed = True : DemoMode = False : Ribbon2.addinRegisteredOk = True
            Case 3, 5, 6, 7
            Case 8 : ThisAddin.ProductIsLicensed = False : DemoMode = True : Ribbon2.addinRegisteredOk = True
            Case Else
        End Select

    End Sub
    Public Function ProductInit() As Boolean
        Dim xDate As String = DateTime.Today.Date.ToShortDateString
        ' CInt of a missing value (Nothing) gives 0, which lands in the unlicensed case.
        Dim xReg As Integer = CInt(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_LicPath, "Reg", Nothing))
        Dim xFirst As String = CStr(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_LicPath, "RegFirst", Nothing))
        Dim Pword As String
        Pword = GetPword()
        Dim eb As New Simple3Des(Pword)
        Try
            Select Case xReg
                Case 0
                    ThisAddin.ProductIsLicensed = False
                    DemoMode = True
                    Ribbon2.addinRegisteredOk = False
                Case 1, 2, 4
                    ThisAddin.ProductIsLicensed = True
                    DemoMode = False
                    Ribbon2.addinRegisteredOk = True
                Case 8
                    ThisAddin.ProductIsLicensed = False
                    DemoMode = True
                    Ribbon2.addinRegisteredOk = True
            End Select
            If xDate = My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_LicPath, "Date", Nothing) Then Return True
            If Globals.ThisAddin.AccessPrivilegeOK() = False Then Return False
            'Write No's as they were requested, but 1on just once!
            If My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, "Q3", Nothing) = vbNullString Then
                fso = CreateObject("Scripting.FileSystemObject")
                drv = fso.Drives(ThisAddin.zPfMstr(0).ToString)
                ' Takes the first and last four hex digits of the volume serial, e.g. 1A2B3C4D
                ' gives 1A2B-3C4D; a shorter hex string like ABC gives overlapping halves,
                ' ABC-ABC.
                HDSerialNumber = Left(Hex(drv.SerialNumber), 4) & "-" & Right(Hex(drv.SerialNumber), 4)

                fso = Nothing
                drv = Nothing
                ' Written only while Q3 is empty, so the first recorded serial is kept on later
                ' runs.
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, "Q3", HDSerialNumber)
            End If
            ThisAddin.MachineAddr = CStr(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, "Q3", Nothing))
            Pword = vbNullString
            ' An empty or "0" RegFirst means a first run; it is set back to 0 on rejected terms so
            ' this path repeats next start.
            If String.IsNullOrEmpty(xFirst) Or xFirst = "0" Then
                Dim x As New frmHelp()
                x.Width = 1200 : x.Height = 600 : x.Text = Resources.ResourceStrings.frmFirstLoad_Help : x.RichTextBox1.Text = Resources.ResourceStrings.frmFirstLoad_HelpText
                x.ShowDialog()
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, "RegFirst", 1)
                'Always do single launch when installed addin is run the first time
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, "RegAct", 1)
                LaunchLicenseWizard()
                ' Returning here leaves Date unwritten, so the wizard runs again on the next call.
                If My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, "Reg", Nothing) = 0 Then Return False
                If My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, "Reg", Nothing) = 8 Then
                    Dim z As New frmDemoMsg() : z.ShowDialog()
                    'opted to run demo or reject and close
                    If ThisAddin.RejectedTerms = True Then
                        My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, "RegFirst", 0)
                        Return False
                    End If
                    Return True
                End If
                Return True
            Else
                'Only single launch day#1
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, "RegAct", 0)
                LaunchLicenseWizard()
                If My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, "Reg", Nothing) = 0 Then Return False
                ' Storing today's date makes the date check above return True for the rest of the
                ' day.
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, "Date", DateTime.Today.ToShortDateString)
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, ThisAddin.ProductName)
            Return False
        End Try
    End Function
    Private Function GetPword() As String
        Dim xPWord As String
        ' Decrypts the Q2 registry value with a fixed key to get the password that ProductInit
        ' passes to its own Simple3Des instance.
        Dim ec As New Simple3Des("<ENCRYPTION_KEY>")
        xPWord = CStr(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, "Q2", Nothing))
        GetPword = ec.DecryptData(xPWord)
        xPWord = vbNullString
    End Function

End Module
