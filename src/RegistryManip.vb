Imports Microsoft.Win32

Module RegistryManip

    'This is a list of settings that have changed in CriticalPath 2020
    'from checked control ON/OFF controls in 2016 to combo box with ON/OFF values in 2020
    ' these need a different manipulation of the settings values in the registry
    Const IntToBoolSettings As String = "|ckPercCompText||optMD||optMEFName||optPD||optTaskMS|"

    ''' <summary>
    ''' Copies profiles and options from an older version into the 2020 key. sVersion must be
    ''' "2016", "2013" or "2011". The 2020 Options and Profiles keys must already exist, because
    ''' they are opened without a Nothing check.
    ''' </summary>
    Private Sub CopyPastProfiles(ByVal sVersion As String)
        Dim rk1, rk2 As RegistryKey
        Dim sSubKeyName As String
        Dim rk1next, rk2next As RegistryKey
        Dim SettingName As String
        Dim sProgFilesTemplates, sProgFilesX86Templates As String
        Dim sOptKeyPath As String = ""

        'Read the profiles and options from the previous version's key
        'Then copy them to the current key path CU\Software\OBTEREL\CriticalPath2020

        'There are three possibilities for how people update and the little registry cruft that can occur to keep from breaking
        'This is especially important as we switch from CriticalPath to CriticalPath2011 to CriticalPath2013 ... etc

        'SCENARIO 1
        'CriticalPath did not have profiles ==> CriticalPath2013 did not have profiles
        'SCENARIO 2
        'CriticalPath did not have profiles ==> CriticalPath2013 had profiles
        'SCENARIO 3
        'CriticalPath had profiles ==> CriticalPath2013 did not have profiles

        'STEP 1: find where to copy from
        'STEP 1a) copy from CU\Software\OBTEREL\CriticalPath\Profiles

        'DESTINATION for 2020
        rk1 = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\Profiles", True)

        'Determine wher to copy from
        Select Case sVersion
            ' The 2016 settings live under the unversioned CriticalPath key.
            Case "2016"
                sOptKeyPath = "Software\OBTEREL\CriticalPath\"
            Case "2013"
                sOptKeyPath = "Software\OBTEREL\CriticalPath2013\"
            Case "2011"
                sOptKeyPath = "Software\OBTEREL\CriticalPath2011\"
        End Select

        rk2 = Registry.CurrentUser.OpenSubKey(sOptKeyPath & "Profiles")
        If rk2 IsNot Nothing Then
            Dim sSubKeys() As String = rk2.GetSubKeyNames()

            'STEP 2: loop through and write prepare values to be coped to new folder
            For Each sSubKeyName In sSubKeys
                rk2next = rk2.OpenSubKey(sSubKeyName)
                ' CreateSubKey leaves an existing profile in place. Values of the same name are
                ' then overwritten, and other values are kept.
                rk1.CreateSubKey(sSubKeyName).Close()
                rk1next = rk1.OpenSubKey(sSubKeyName, True)

                For Each SettingName In rk2next.GetValueNames()
                    If SettingName = "fldTemplateLocation" Then
                        ' For example, sVersion "2013" gives "<Program Files>\OBTEREL
                        ' Tools\Critical Path 2013\Templates".
                        sProgFilesTemplates = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\OBTEREL Tools\Critical Path " & sVersion & "\Templates"
                        sProgFilesX86Templates = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & "\OBTEREL Tools\Critical Path " & sVersion & "\Templates"
                        'Only prepare and copy data if path is not the default template location
                        If (rk2next.GetValue(SettingName) <> sProgFilesTemplates) And (rk2next.GetValue(SettingName) <> sProgFilesX86Templates) Then
                            rk1next.SetValue(SettingName, rk2next.GetValue(SettingName))
                        End If
                    Else
                        ' Names in IntToBoolSettings are wrapped in pipes, so searching for
                        ' "|name|" matches whole names only, never a name contained in another.
                        If InStr(IntToBoolSettings, "|" & SettingName & "|") > 0 Then
                            'if this is an integer to boolean situation, then change the values
                            Dim sNewValue As String
                            ' Old on/off values are the strings "0" and "1". Anything else becomes
                            ' an empty string, which GetRegSetting later reads as not found.
                            If rk2next.GetValue(SettingName) = "0" Then
                                sNewValue = "False"
                            ElseIf rk2next.GetValue(SettingName) = "1" Then
                                sNewValue = "True"
                            Else
                                'leave it empty, don't want to fill in some missing value for a previously unset setting
                                sNewValue = ""
                            End If
                            rk1next.SetValue(SettingName, sNewValue)
                        Else
                            rk1next.SetValue(SettingName, rk2next.GetValue(SettingName))
                        End If
                    End If
                Next

                rk2next.Close()
                rk1next.Close()
            Next
        End If

        'STEP 3: Copy the options!
        rk1.Close()
        If rk2 IsNot Nothing Then rk2.Close()
        rk1 = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\Options", True)
        rk2 = Registry.CurrentUser.OpenSubKey(sOptKeyPath & "Options")
        If rk2 IsNot Nothing Then
            ' Options are copied as they are, with no on/off conversion.
            For Each SettingName In rk2.GetValueNames()
                rk1.SetValue(SettingName, rk2.GetValue(SettingName))
            Next
        End If

        'CLOSE THE KEYS
        rk1.Close()
        ' rk2 is Nothing when the old version had no Options key.
        If rk2 IsNot Nothing Then
            rk2.Close()
        End If

        rk2next = Nothing
        rk1next = Nothing
        rk1 = Nothing
        rk2 = Nothing
    End Sub

    'Setting is under CU\Software\OBTEREL\CriticalPath2020\<sSubFolder>
    Public Sub SaveRegSetting(ByVal sSubFolder As String, ByVal sSettingName As String, ByVal Value As Object)
        Dim rk1 As RegistryKey
        ' The subfolder must already exist, because it is opened for writing and not created.
        rk1 = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\" & sSubFolder, True)
        rk1.SetValue(sSettingName, Value)
        rk1.Close()
    End Sub

    'Setting is under CU\Software\OBTEREL\CriticalPath2020\<sSubFolder>
    Public Function GetRegSetting(ByVal sSubFolder As String, ByVal sSettingName As String, Optional ByVal sNotFound As String = "") As String
        Dim rk1 As RegistryKey
        Dim sRes As String

        rk1 = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\" & sSubFolder)

        If Not rk1 Is Nothing Then
            sRes = rk1.GetValue(sSettingName)
            rk1.Close()
            ' A missing value and a stored empty string both return sNotFound.
            If sRes = "" Then
                GetRegSetting = sNotFound
            Else
                GetRegSetting = sRes
            End If
        Else
            GetRegSetting = sNotFound
        End If
    End Function

    Public Sub DeleteRegProfile(ByVal sProfileName As String)
        Dim rk1 As RegistryKey

        rk1 = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\Profiles", True)
        If Not rk1 Is Nothing Then
            ' False means a profile name that does not exist raises no error.
            rk1.DeleteSubKey(sProfileName, False)
            rk1.Close()
        End If
    End Sub

    Public Sub CheckForPastProfs()
        Dim rk As RegistryKey
        Dim sOptKeyPath As String

        rk = Registry.CurrentUser
        sOptKeyPath = "Software\OBTEREL\CriticalPath"
        'If the CriticalPath2020 key does not exist, make it
        If rk.OpenSubKey(sOptKeyPath & "2020") Is Nothing Then
            rk = rk.OpenSubKey("Software\OBTEREL", True)
            If rk Is Nothing Then
                rk = Registry.CurrentUser.CreateSubKey("Software\OBTEREL")
            End If

            ' Options and Profiles are created before copying, because CopyPastProfiles writes
            ' into them.
            rk = rk.CreateSubKey("CriticalPath2020")
            rk.CreateSubKey("Options")
            rk = rk.CreateSubKey("Profiles")
            rk.CreateSubKey("Default Profile")
            rk = Nothing
            'Determine wher to copy from
            'We are looking for existing registry keys for paths:
            'HK_CURRENT_USER\Software\OBTEREL\CriticalPath           (2016)
            'HK_CURRENT_USER\Software\OBTEREL\CriticalPath2013
            'HK_CURRENT_USER\Software\OBTEREL\CriticalPath2011

            rk = Registry.CurrentUser
            'If the key exists then copy past profiles.
            If rk.OpenSubKey(sOptKeyPath) IsNot Nothing Then
                CopyPastProfiles("2016")
                Return
            ElseIf rk.OpenSubKey(sOptKeyPath & "2013") IsNot Nothing Then
                CopyPastProfiles("2013")
                Return
            ElseIf rk.OpenSubKey(sOptKeyPath & "2011") IsNot Nothing Then
                CopyPastProfiles("2011")
            End If
        End If
    End Sub

End Module
