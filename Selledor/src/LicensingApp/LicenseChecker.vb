Imports Selledor
Namespace Global.LicensingApp
''' <summary>
''' Turns a numeric status value kept in the registry into three shared flags:
''' ThisAddin.ProductIsLicensed, the watermark flag in OfficeDocumentHelper and
''' Ribbon2.addinRegisteredOk. CheckLicense decides whether the add-in may run, and RegisterAddin
''' refreshes the status through an outside program.
''' </summary>
Module LicenseChecker

    ''' <summary>
    ''' These two hold COM objects only while CheckLicense builds the serial number, and are set
    ''' back to Nothing straight after. SerialNumber keeps its last value.
    ''' </summary>
    Public ActivationObject As Object  'to be assigned in routine -> Windows Scripting Object
    Public ActivationId As Object  'to be assigned in routine -> Windows Scripting Network
    Public SerialNumber As String   'to be assigned in routine -> Network Serial Number

    Public Sub RegisterAddin()
        ' The program path comes from the registry. WaitForExit makes sure the status value read
        ' next is the one that program wrote.
        Process.Start(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, StringLookup.StringLookup.r9YuRwb18v(38174), Nothing) & StringLookup.StringLookup.r9YuRwb18v(38206)).WaitForExit()
        ' CInt(Nothing) is 0, so a missing status counts as "terms not accepted". Any value other
        ' than 0, 1, 2, 4 or 8 leaves all three flags as they were.
        Select Case CInt(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, StringLookup.StringLookup.r9YuRwb18v(38264), Nothing))
            Case Is = 0
                'Terms not yet accepted
                ThisAddin.ProductIsLicensed = False
                OfficeAutomation.OfficeDocumentHelper._isWatermarkRemoved = True
                Ribbon2.addinRegisteredOk = False

            Case 1, 2, 4
                'Paying Client
                ThisAddin.ProductIsLicensed = True
                OfficeAutomation.OfficeDocumentHelper._isWatermarkRemoved = False
                Ribbon2.addinRegisteredOk = True

            Case Is = 8 'demo version
                'Trial or free version
                ThisAddin.ProductIsLicensed = False
                OfficeAutomation.OfficeDocumentHelper._isWatermarkRemoved = True
                Ribbon2.addinRegisteredOk = True
        End Select
    End Sub

#Region "License Values"
    ''' <summary>
    ''' Returns True at once if the registration was confirmed today. Otherwise it checks access,
    ''' makes sure an encrypted serial exists, and then takes either the first-use path or the
    ''' returning-user path. Both paths run RegisterAddin and read the status again. Any exception
    ''' inside the Try is shown to the user, and the function returns False.
    ''' </summary>
    Public Function CheckLicense() As Boolean
        Dim lastLogin As String     'todays time
        Dim CurValue As Integer    'current value from the windows registration
        Dim userHelpResponse As String
        Dim HKEY_CU_Path As String
        Dim encr As Simple3Des
        'todays date, just the date to actually record in the Registration table
        Dim todayDate As Date = Date.Today
        todayDate = todayDate.Date
        lastLogin = todayDate.ToShortDateString
        CurValue = CInt(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, StringLookup.StringLookup.r9YuRwb18v(38264), Nothing))

        userHelpResponse = CStr(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, "UserHelp", Nothing))
        ' This local shares its name with ThisAddin.HKEY_CU_Path but holds the encryption key from
        ' GetDomainKey. Every registry call still uses ThisAddin.HKEY_CU_Path.
        HKEY_CU_Path = GetDomainKey()
        encr = New Simple3Des(HKEY_CU_Path)
        Try
            ' Applies the same mapping as RegisterAddin, but to the value read before any refresh.
            Select Case CurValue
                Case Is = 0
                    'Terms not yet accepted
                    ThisAddin.ProductIsLicensed = False
                    OfficeAutomation.OfficeDocumentHelper._isWatermarkRemoved = True
                    Ribbon2.addinRegisteredOk = False

                Case 1, 2, 4
                    'Paying Client
                    ThisAddin.ProductIsLicensed = True
                    OfficeAutomation.OfficeDocumentHelper._isWatermarkRemoved = False
                    Ribbon2.addinRegisteredOk = True

                Case Is = 8 'demo version
                    'Trial or free version
                    ThisAddin.ProductIsLicensed = False
                    OfficeAutomation.OfficeDocumentHelper._isWatermarkRemoved = True
                    Ribbon2.addinRegisteredOk = True
            End Select

            ' Confirm_Registration is written only by the returning-user branch. After a first-use
            ' run, the next call goes through the full check again.
            If lastLogin = My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, "Confirm_Registration", Nothing) Then
                CheckLicense = True
                Exit Function
            End If
            'first login of the day
            If Globals.ThisAddin.AccessPrivilegeOK() = False Then
                CheckLicense = False
                Exit Function
            End If
            ' The serial is built only once, when no stored value exists. Example:
            ' ActivationId.Item in hex "1A2B3C4D" gives "1A2B" & "C4" & "3C4D" = "1A2BC43C4D".
            If My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, StringLookup.StringLookup.r9YuRwb18v(38306), Nothing) = Nothing Then
                ActivationObject = CreateObject("wscript.network")
                ActivationId = ActivationObject.EnumNetworkDrives(ThisAddin.zPfMstr(0).ToString)
                SerialNumber = Left(Hex(ActivationId.Item), 4) & "C4" & Right(Hex(ActivationId.Item), 4)
                ActivationObject = Nothing     'to be assigned in routine
                ActivationId = Nothing    'to be assigned in routine

                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, StringLookup.StringLookup.r9YuRwb18v(38306), encr.EncryptData(SerialNumber))
            End If

            ' The stored serial is decrypted on every full check, so it must have been encrypted
            ' with the same key.
            ThisAddin.MachineAddr = encr.DecryptData(CStr(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, StringLookup.StringLookup.r9YuRwb18v(38306), Nothing)))
            encr = Nothing
            HKEY_CU_Path = Nothing

            ' UserHelp is set to 1 below, so later calls take the Else branch.
            If String.IsNullOrEmpty(userHelpResponse) = True Or userHelpResponse = "" Then
                'Open First Time Use Message Box
                Dim myHelp As New frmHelp
                myHelp.Width = 1200
                myHelp.Height = 600
                myHelp.Text = Resources.ResourceStrings.frmFirstLoad_Help
                myHelp.RichTextBox1.Text = Resources.ResourceStrings.frmFirstLoad_HelpText

                myHelp.ShowDialog()
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, "UserHelp", 1)
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, "ShowFirstTimeHelp", 1)
                RegisterAddin()

                ' The status is read fresh here because RegisterAddin may have changed it.
                If My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, StringLookup.StringLookup.r9YuRwb18v(38264), Nothing) = 0 Then
                    CheckLicense = False
                    Exit Function
                ElseIf My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, StringLookup.StringLookup.r9YuRwb18v(38264), Nothing) = 8 Then 'demo version
                    Dim myAlerts As frmDemoMsg = New frmDemoMsg
                    myAlerts.ShowDialog()
                    ' Setting UserHelp to 0 stores "0", which is not empty. The next call
                    ' therefore takes the returning-user branch rather than showing the help
                    ' again.
                    If ThisAddin.RejectedTerms Then
                        My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, "UserHelp", 0)
                        CheckLicense = False
                        Exit Function
                    End If
                    CheckLicense = True
                    Exit Function
                Else
                    CheckLicense = True
                    Exit Function
                End If
            Else
                'Enter Here The Second Time And So On
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, "ShowFirstTimeHelp", 0)
                RegisterAddin()
                ' A status of 0 returns False without recording the date, so the same-day shortcut
                ' stays off.
                If My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, StringLookup.StringLookup.r9YuRwb18v(38264), Nothing) = 0 Then
                    'If terms were not accepted
                    CheckLicense = False
                    Exit Function
                End If

                ' With the date stored, later calls today return True at the first date check.
                My.Computer.Registry.SetValue(ThisAddin.HKEY_CU_Path, "Confirm_Registration", Date.Today.ToShortDateString)
                CheckLicense = True
                Exit Function
            End If

        Catch objException As Exception

            ' The flags set by the first Select Case keep their values after this failure.
            MsgBox(objException.Message, MsgBoxStyle.Critical, ThisAddin.ProductName)
            CheckLicense = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Encription Decription Domain Key
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDomainKey() As String
        ' The key literal decrypts the registry value "V510Php". The result is the key for all
        ' other encryption in CheckLicense, so changing either one makes the stored serial
        ' unreadable.
        Dim encr As New Simple3Des("YOUR_ENCRYPTION_KEY")
        Dim regPrivacy As String = CStr(My.Computer.Registry.GetValue(ThisAddin.HKEY_CU_Path, "V510Php", Nothing)) 'this value is in the Registry.
        Dim HKEY_CU_Path As String = encr.DecryptData(regPrivacy)
        regPrivacy = Nothing
        Return HKEY_CU_Path
    End Function
#End Region
End Module
End Namespace
