''' <summary>
''' Holds one named profile of report and export settings and stores it in the registry, one subkey
''' per profile name under Profiles. Assigning ProfileName reloads every setting through Retrieve.
''' Retrieve points sCurrProfKey at that profile and reads the settings, then the report options,
''' then the export options, in that order. Save writes the same values back under the same key and
''' makes the profile the one loaded at start. The properties only read and write the private mvar
''' fields, so changes stay in memory until a Save method runs. SaveAs, Delete and MakeDefault
''' manage which profiles exist and which one loads first.
''' </summary>
Public Class ProfileData

    Dim mvarfldTemplateLocation As String

    Dim mvarfldSaveLoc As String

    Dim mvarcbContractField As String

    Dim mvartxtContractDate As String

    Dim mvartxtContractText As String

    Dim mvarcbEmptyField As String

    Dim mvarcbMSIDField As String

    Dim mvarcbTargetField As String

    Dim mvartxtTargetDate As String

    Dim mvarfldCustCol1Name As String

    Dim mvarcbCustCol1Field As String

    Dim mvarfldCustCol2Name As String

    Dim mvarcbCustCol2Field As String

    Dim mvarcbDescPrependField As String

    Dim mvarcbAppendField As String

    Dim mvarcbProgressType As String

    Dim mvarcbTemplate As String

    Dim mvarcbEventType As String

    Dim mvarcbLists As String

    Dim mvarcbDefaultPaths As String

    Dim mvartxtLinesPerPage As String

    Dim mvartxtAppendHeader As String

    ''' <summary>
    ''' Project field constant for the append field. A value of 0 means no ID has been resolved yet,
    ''' and RetrieveSettings uses that to decide whether to look the constant up from the field
    ''' name.
    ''' </summary>
    Dim mvarcbAppendFieldID As Long

    Dim mvarcbContractFieldID As Long

    Dim mvarcbDescPrependFieldID As Long

    Dim mvaroptTaskMS As Boolean

    Dim mvaroptMEFname As Boolean

    Dim mvaroptMD As Boolean

    Dim mvaroptPD As Boolean

    Dim mvarckPercCompText As Boolean

    Dim mvarchkSubDir As Boolean

    Dim mvarchkAutoVert As Boolean

    Dim mvarfldLookIn As String

    Dim mvarProfileName As String

    ''' <summary>
    ''' Change flag cleared by RetrieveSettings and SaveSettings and reported by HasChanged.
    ''' </summary>
    Dim EditMode As Boolean

    ''' <summary>
    ''' Registry path of the current profile, such as Profiles\Default Profile. Retrieve and Save
    ''' set it, and every Retrieve and Save method reads it, so calling one of those methods
    ''' directly uses whichever key was set last.
    ''' </summary>
    Dim sCurrProfKey As String

    ''' <summary>
    ''' Project field constant resolved from cbDescPrependField; RetrieveSettings fills or upgrades
    ''' it and SaveSettings writes it.
    ''' </summary>
    Property cbDescPrependFieldID() As Long
        Get
            cbDescPrependFieldID = mvarcbDescPrependFieldID
        End Get
        Set(ByVal value As Long)
            mvarcbDescPrependFieldID = value
        End Set
    End Property


    Property cbContractFieldID() As Long
        Get
            cbContractFieldID = mvarcbContractFieldID
        End Get
        Set(ByVal value As Long)
            mvarcbContractFieldID = value
        End Set
    End Property

    ''' <summary>
    ''' The value is assigned through the ProfileName property rather than the field, so Retrieve
    ''' runs and a new instance already holds every setting of the startup profile; "Default
    ''' Profile" is used when no DefaultProfile value is stored.
    ''' </summary>
    Sub New()
        ' Sets the initial profile to load information from.
        ProfileName = RegistryManip.GetRegSetting("Options", "DefaultProfile", "Default Profile")

    End Sub

    ''' <summary>
    ''' SaveReportOptions and SaveSettings both end with this call, so any save also makes the saved
    ''' profile the one loaded at start.
    ''' </summary>
    Public Sub MakeDefault()
        ' Takes the current profile and makes it the default that's loaded when the program first opens.
        RegistryManip.SaveRegSetting("Options", "DefaultProfile", ProfileName)
    End Sub

    Public Sub SaveAs(ByVal NewName As String, Optional SaveNow As Boolean = True)
        ' Save As routine, takes a new name from an input box or message box or something
        ' And switches the current profile to the new profile, then optionally saves all the current setings to the new profile.
        Dim ProfListKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\Profiles", True)

        ' This writes the backing field instead of ProfileName, so Retrieve does not run and the
        ' settings now in memory are kept. When SaveNow is True they are written under the new
        ' name; when it is False the new subkey stays empty until a later Save.
        mvarProfileName = NewName
        ' CreateSubKey opens the key if it already exists, so an existing profile name is reused
        ' rather than rejected, and its values are replaced only when saved.
        ProfListKey.CreateSubKey(NewName).Close()
        ProfListKey.Close()
        ' Records the new profile as the one loaded at start, the same write MakeDefault performs.
        RegistryManip.SaveRegSetting("Options", "DefaultProfile", NewName)

        If SaveNow Then
            Save()
        End If
    End Sub

    Public Function Delete() As String
        ' First it deletes the current profile from the registry (and all the settings stored in it.
        ' Then it changes the current profile to the Default profile and saves that as the profile to load.
        ' Deleting the Default profile is refused with a message that goes back to the UI.
        Dim ProfileListKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\OBTEREL\CriticalPath2020\Options", True)

        ' Exact comparison with the built-in name, which the constructor and this method both fall
        ' back to, so that profile is always kept.
        If ProfileName <> "Default Profile" Then
            RegistryManip.DeleteRegProfile(ProfileName)
            ' DeleteValue removes the pointer to the profile being deleted; MakeDefault below
            ' writes it again, pointing at Default Profile.
            ProfileListKey.DeleteValue("DefaultProfile")
            ProfileListKey.Close()
            ' Assigning the property runs Retrieve, so the in-memory settings are reloaded from
            ' Default Profile instead of keeping those of the deleted profile.
            ProfileName = "Default Profile"
            MakeDefault()
            Return "Profile Deleted"
        Else
            ProfileListKey.Close()
            Return "You cannot delete the default profile"
        End If
    End Function

    Public Sub Retrieve()
        ' Read all options associated with the current profile from the registry.
        sCurrProfKey = "Profiles\" & ProfileName

        ' RetrieveSettings must run before RetrieveExportOptions because the fldLookIn default is
        ' mvarfldSaveLoc, which RetrieveSettings fills.
        RetrieveSettings()
        RetrieveReportOptions()
        RetrieveExportOptions()
    End Sub

    Public Sub RetrieveExportOptions()
        ' When no fldLookIn is stored, the look-in folder falls back to the save location, and
        ' that in turn falls back to My Documents.
        mvarfldLookIn = RegistryManip.GetRegSetting(sCurrProfKey, "fldLookIn", mvarfldSaveLoc)
        ' Boolean settings are stored as text; the value, "False" by default, is converted to
        ' Boolean on assignment.
        mvarchkSubDir = RegistryManip.GetRegSetting(sCurrProfKey, "chkSubDir", "False")
    End Sub

    Public Sub RetrieveReportOptions()
        ' The defaults are empty strings except for the event type, which starts as "Settings
        ' Default". Note that cbLists is stored under the value name cbList.
        mvarcbTemplate = RegistryManip.GetRegSetting(sCurrProfKey, "cbTemplate", "")
        mvarcbEventType = RegistryManip.GetRegSetting(sCurrProfKey, "cbEventType", "Settings Default")
        mvarcbLists = RegistryManip.GetRegSetting(sCurrProfKey, "cbList", "")
    End Sub

    Public Sub RetrieveSettings()
        ' Read settings options associated with the current profile from the registry.
        mvarfldTemplateLocation = RegistryManip.GetRegSetting(sCurrProfKey, "fldTemplateLocation", GetProgFiles() & "\OBTEREL Tools\Critical Path 2020\Templates")
        mvarfldSaveLoc = RegistryManip.GetRegSetting(sCurrProfKey, "fldSaveLoc", My.Computer.FileSystem.SpecialDirectories.MyDocuments)

        mvartxtContractDate = RegistryManip.GetRegSetting(sCurrProfKey, "txtContractDate", "")
        mvartxtContractText = RegistryManip.GetRegSetting(sCurrProfKey, "txtContractText", "")
        mvarcbEmptyField = RegistryManip.GetRegSetting(sCurrProfKey, "cbEmptyField", "")
        mvarcbMSIDField = RegistryManip.GetRegSetting(sCurrProfKey, "cbMSIDField", "")
        mvarcbTargetField = RegistryManip.GetRegSetting(sCurrProfKey, "cbTargetField", "")
        mvartxtTargetDate = RegistryManip.GetRegSetting(sCurrProfKey, "txtTargetDate", "")
        mvaroptMD = RegistryManip.GetRegSetting(sCurrProfKey, "optMD", "False")
        mvaroptPD = RegistryManip.GetRegSetting(sCurrProfKey, "optPD", "False")
        mvarfldCustCol1Name = RegistryManip.GetRegSetting(sCurrProfKey, "fldCustCol1Name", "")
        mvarcbCustCol1Field = RegistryManip.GetRegSetting(sCurrProfKey, "cbCustCol1Field", "")
        mvarfldCustCol2Name = RegistryManip.GetRegSetting(sCurrProfKey, "fldCustCol2Name", "")
        mvarcbCustCol2Field = RegistryManip.GetRegSetting(sCurrProfKey, "cbCustCol2Field", "")
        mvarcbDescPrependField = RegistryManip.GetRegSetting(sCurrProfKey, "cbDescPrependField", "")
        mvarchkAutoVert = RegistryManip.GetRegSetting(sCurrProfKey, "chkAutoVert", "False")
        mvarcbAppendField = RegistryManip.GetRegSetting(sCurrProfKey, "cbAppendField", "")
        ' Numeric settings are kept as strings; with nothing stored, cbDefaultPaths is "5" and
        ' txtLinesPerPage is "0".
        mvarcbDefaultPaths = RegistryManip.GetRegSetting(sCurrProfKey, "cbDefaultPaths", "5")
        mvartxtLinesPerPage = RegistryManip.GetRegSetting(sCurrProfKey, "txtLinesPerPage", "0")
        mvartxtAppendHeader = RegistryManip.GetRegSetting(sCurrProfKey, "txtAppendHeader", "")
        mvaroptTaskMS = RegistryManip.GetRegSetting(sCurrProfKey, "optTaskMS", "False")
        mvaroptMEFname = RegistryManip.GetRegSetting(sCurrProfKey, "optMEFName", "False")

        ' A stored ID of "0" (also the default when the value is missing) together with a
        ' non-empty name marks a profile saved with field names only. The name is converted to a
        ' task field constant through Project's FieldNameToFieldConstant and saved, then read back
        ' below. For example, cbAppendField "Text1" with no cbAppendFieldID gets Project's
        ' constant for Text1 stored. Without a Project instance nothing is saved, the ID stays 0,
        ' and the check repeats on the next load.
        If RegistryManip.GetRegSetting(sCurrProfKey, "cbAppendFieldID", "0") = "0" And cbAppendField <> "" Then
            ' Upgrade appropriate fields to Field IDs instead of field names
            If objProject IsNot Nothing Then
                RegistryManip.SaveRegSetting(sCurrProfKey, "cbAppendFieldID", CLng(objProject.FieldNameToFieldConstant(cbAppendField, Microsoft.Office.Interop.MSProject.PjFieldType.pjTask)))
            End If
        End If
        ' Read after the possible upgrade, so the field gets the constant just saved, or 0 if none
        ' was resolved.
        mvarcbAppendFieldID = RegistryManip.GetRegSetting(sCurrProfKey, "cbAppendFieldID", "0")
        mvarcbProgressType = RegistryManip.GetRegSetting(sCurrProfKey, "cbProgressType", "")
        mvarckPercCompText = RegistryManip.GetRegSetting(sCurrProfKey, "ckPercCompText", "False")
        mvarcbContractField = RegistryManip.GetRegSetting(sCurrProfKey, "cbContractField", "")

        ' Same upgrade as for the append field, except that the name "User Defined Date" is never
        ' passed to FieldNameToFieldConstant, so its ID stays 0.
        If RegistryManip.GetRegSetting(sCurrProfKey, "cbContractFieldID", "0") = "0" And cbContractField <> "" And cbContractField <> "User Defined Date" Then
            ' Upgrade appropriate fields to Field IDs instead of field names
            If objProject IsNot Nothing Then
                RegistryManip.SaveRegSetting(sCurrProfKey, "cbContractFieldID", CLng(objProject.FieldNameToFieldConstant(cbContractField, Microsoft.Office.Interop.MSProject.PjFieldType.pjTask)))
            End If
        End If
        mvarcbContractFieldID = RegistryManip.GetRegSetting(sCurrProfKey, "cbContractFieldID", "0")

        ' Same upgrade for the description prepend field; its ID is then read back the same way as
        ' the other two.
        If RegistryManip.GetRegSetting(sCurrProfKey, "cbDescPrependFieldID", "0") = "0" And cbDescPrependField <> "" Then
            ' Upgrade appropriate fields to Field IDs instead of field names
            If objProject IsNot Nothing Then
                RegistryManip.SaveRegSetting(sCurrProfKey, "cbDescPrependFieldID", CLng(objProject.FieldNameToFieldConstant(cbDescPrependField, Microsoft.Office.Interop.MSProject.PjFieldType.pjTask)))
            End If
        End If
        mvarcbDescPrependFieldID = RegistryManip.GetRegSetting(sCurrProfKey, "cbDescPrependFieldID", "0")


        ' After a reload, memory matches the registry, so the change flag is cleared.
        EditMode = False
    End Sub

    Public Sub Save()
        ' Rebuilt from ProfileName so that a save after SaveAs writes under the new name.
        sCurrProfKey = "Profiles\" & ProfileName

        ' Each of these methods can also be called alone, but then it writes to whatever
        ' sCurrProfKey last held. Together the three write every value the Retrieve methods read.
        SaveReportOptions()
        SaveSettings()
        saveExportOptions()
    End Sub

    Sub saveExportOptions()
        ' The look-in folder is written from txtLookIn, which is backed by mvarfldLookIn, under
        ' the value name fldLookIn.
        RegistryManip.SaveRegSetting(sCurrProfKey, "fldLookIn", txtLookIn)
        RegistryManip.SaveRegSetting(sCurrProfKey, "chkSubDir", chkSubDir)
    End Sub

    Public Sub SaveReportOptions()
        ' Nulls are replaced by empty strings before writing, so these three values are always
        ' stored as text; the other Save methods write their properties unchanged.
        If cbTemplate Is Nothing Then cbTemplate = ""
        If cbEventType Is Nothing Then cbEventType = ""
        If cbLists Is Nothing Then cbLists = ""

        RegistryManip.SaveRegSetting(sCurrProfKey, "cbTemplate", cbTemplate)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbEventType", cbEventType)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbList", cbLists)
        MakeDefault()
    End Sub

    Public Sub SaveSettings()
        RegistryManip.SaveRegSetting(sCurrProfKey, "fldTemplateLocation", txtTemplateLocation)
        RegistryManip.SaveRegSetting(sCurrProfKey, "fldSaveLoc", txtSaveLoc)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbContractField", cbContractField)
        RegistryManip.SaveRegSetting(sCurrProfKey, "txtContractDate", txtContractDate)
        RegistryManip.SaveRegSetting(sCurrProfKey, "txtContractText", txtContractText)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbEmptyField", cbEmptyField)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbMSIDField", cbMSIDField)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbTargetField", cbTargetField)
        RegistryManip.SaveRegSetting(sCurrProfKey, "txtTargetDate", txtTargetDate)
        ' Several registry value names differ from their property names. chkMD and chkPD are
        ' stored as optMD and optPD, chkPercCompText as ckPercCompText, and chkTaskMS and
        ' chkMEFName as optTaskMS and optMEFName.
        RegistryManip.SaveRegSetting(sCurrProfKey, "optMD", chkMD)
        RegistryManip.SaveRegSetting(sCurrProfKey, "optPD", chkPD)
        RegistryManip.SaveRegSetting(sCurrProfKey, "fldCustCol1Name", txtCustCol1Name)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbCustCol1Field", cbCustCol1Field)
        RegistryManip.SaveRegSetting(sCurrProfKey, "fldCustCol2Name", txtCustCol2Name)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbCustCol2Field", cbCustCol2Field)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbDescPrependField", cbDescPrependField)

        RegistryManip.SaveRegSetting(sCurrProfKey, "cbAppendField", cbAppendField)
        ' Because the ID is stored next to the name, a later load skips the name-to-ID upgrade
        ' unless the stored ID is 0.
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbAppendFieldID", cbAppendFieldID)


        RegistryManip.SaveRegSetting(sCurrProfKey, "cbProgressType", cbProgressType)
        RegistryManip.SaveRegSetting(sCurrProfKey, "ckPercCompText", chkPercCompText)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbContractFieldID", cbContractFieldID)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbDescPrependFieldID", mvarcbDescPrependFieldID)

        RegistryManip.SaveRegSetting(sCurrProfKey, "txtAppendHeader", txtAppendHeader)
        RegistryManip.SaveRegSetting(sCurrProfKey, "cbDefaultPaths", cbDefaultPaths)
        RegistryManip.SaveRegSetting(sCurrProfKey, "txtLinesPerPage", txtLinesPerPage)


        RegistryManip.SaveRegSetting(sCurrProfKey, "optTaskMS", chkTaskMS)
        RegistryManip.SaveRegSetting(sCurrProfKey, "optMEFName", chkMEFName)
        RegistryManip.SaveRegSetting(sCurrProfKey, "chkAutoVert", chkAutoVert)

        ' Saving makes memory and the registry match, so the change flag is cleared.
        MakeDefault()
        EditMode = False
    End Sub

#Region "Properties"

    ''' <summary>
    ''' Assigning a name runs Retrieve at once, so the setter replaces every in-memory setting with
    ''' the stored values of that profile and any unsaved edits are lost. SaveAs writes the backing
    ''' field directly to avoid this.
    ''' </summary>
    Public Property ProfileName As String
        ' Current name of the profile being used
        Get
            ProfileName = mvarProfileName
        End Get
        Set(ByVal value As String)
            mvarProfileName = value
            Retrieve()
        End Set
    End Property

    ''' <summary>
    ''' Returns EditMode, which both Retrieve and Save clear.
    ''' </summary>
    Public ReadOnly Property HasChanged As Boolean
        Get
            HasChanged = EditMode
        End Get
    End Property

    ''' <summary>
    ''' Each property below only reads or writes its backing field; nothing is checked or stored
    ''' until a Save method runs.
    ''' </summary>
    Public Property chkAutoVert As Boolean
        Get
            Return mvarchkAutoVert
        End Get
        Set(ByVal value As Boolean)
            mvarchkAutoVert = value
        End Set
    End Property

    Public Property chkPercCompText As Boolean
        Get
            Return mvarckPercCompText
        End Get
        Set(ByVal value As Boolean)
            mvarckPercCompText = value
        End Set
    End Property

    Public Property cbProgressType As String
        Get
            Return mvarcbProgressType
        End Get
        Set(ByVal value As String)
            mvarcbProgressType = value
        End Set
    End Property

    Public Property cbAppendFieldID As Long
        Get
            Return mvarcbAppendFieldID
        End Get
        Set(ByVal value As Long)
            mvarcbAppendFieldID = value
        End Set
    End Property

    Public Property cbAppendField As String
        Get
            Return mvarcbAppendField
        End Get
        Set(ByVal value As String)
            mvarcbAppendField = value
        End Set
    End Property

    Public Property cbDescPrependField As String
        Get
            Return mvarcbDescPrependField
        End Get
        Set(ByVal value As String)
            mvarcbDescPrependField = value
        End Set
    End Property

    ' Part of Custom Report Input section
    Public Property cbCustCol1Field As String
        Get
            Return mvarcbCustCol1Field
        End Get
        Set(ByVal value As String)
            mvarcbCustCol1Field = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by mvarfldCustCol1Name and stored as fldCustCol1Name; the second custom column
    ''' follows the same naming.
    ''' </summary>
    Public Property txtCustCol1Name As String
        Get
            Return mvarfldCustCol1Name
        End Get
        Set(ByVal value As String)
            mvarfldCustCol1Name = value
        End Set
    End Property

    Public Property cbCustCol2Field As String
        Get
            Return mvarcbCustCol2Field
        End Get
        Set(ByVal value As String)
            mvarcbCustCol2Field = value
        End Set
    End Property

    Public Property txtCustCol2Name As String
        Get
            Return mvarfldCustCol2Name
        End Get
        Set(ByVal value As String)
            mvarfldCustCol2Name = value
        End Set
    End Property

    Public Property chkPD As Boolean
        Get
            Return mvaroptPD
        End Get
        Set(ByVal value As Boolean)
            mvaroptPD = value
        End Set
    End Property

    Public Property chkMD As Boolean
        Get
            Return mvaroptMD
        End Get
        Set(ByVal value As Boolean)
            mvaroptMD = value
        End Set
    End Property

    Public Property txtTargetDate As String
        Get
            Return mvartxtTargetDate
        End Get
        Set(ByVal value As String)
            mvartxtTargetDate = value
        End Set
    End Property

    Public Property cbTargetField As String
        Get
            Return mvarcbTargetField
        End Get
        Set(ByVal value As String)
            mvarcbTargetField = value
        End Set
    End Property

    Public Property cbMSIDField As String
        Get
            Return mvarcbMSIDField
        End Get
        Set(ByVal value As String)
            mvarcbMSIDField = value
        End Set
    End Property
    Public Property cbEmptyField As String
        Get
            Return mvarcbEmptyField
        End Get
        Set(ByVal value As String)
            mvarcbEmptyField = value
        End Set
    End Property

    Public Property txtContractText As String
        Get
            Return mvartxtContractText
        End Get
        Set(ByVal value As String)
            mvartxtContractText = value
        End Set
    End Property

    Public Property txtContractDate As String
        Get
            Return mvartxtContractDate
        End Get
        Set(ByVal value As String)
            mvartxtContractDate = value
        End Set
    End Property

    Public Property cbContractField As String
        Get
            Return mvarcbContractField
        End Get
        Set(ByVal value As String)
            mvarcbContractField = value
        End Set
    End Property

    Public Property txtSaveLoc As String
        Get
            Return mvarfldSaveLoc
        End Get
        Set(ByVal value As String)
            mvarfldSaveLoc = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by mvarfldTemplateLocation and stored as fldTemplateLocation.
    ''' </summary>
    Public Property txtTemplateLocation As String
        Get
            Return mvarfldTemplateLocation
        End Get
        Set(ByVal value As String)
            mvarfldTemplateLocation = value
        End Set
    End Property

    Public Property cbEventType As String
        Get
            Return mvarcbEventType
        End Get
        Set(ByVal value As String)
            mvarcbEventType = value
        End Set
    End Property

    Public Property cbLists As String
        Get
            Return mvarcbLists
        End Get
        Set(ByVal value As String)
            mvarcbLists = value
        End Set
    End Property

    Public Property cbTemplate As String
        Get
            Return mvarcbTemplate
        End Get
        Set(ByVal value As String)
            mvarcbTemplate = value
        End Set
    End Property

    Public Property txtLookIn As String
        Get
            Return mvarfldLookIn
        End Get
        Set(ByVal value As String)
            mvarfldLookIn = value
        End Set
    End Property

    Public Property chkSubDir As Boolean
        Get
            Return mvarchkSubDir
        End Get
        Set(ByVal value As Boolean)
            mvarchkSubDir = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as a string; it loads as "5" when nothing is stored.
    ''' </summary>
    Public Property cbDefaultPaths As String
        Get
            Return mvarcbDefaultPaths
        End Get
        Set(ByVal value As String)
            mvarcbDefaultPaths = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as a string; it loads as "0" when nothing is stored.
    ''' </summary>
    Public Property txtLinesPerPage As String
        Get
            Return mvartxtLinesPerPage
        End Get
        Set(ByVal value As String)
            mvartxtLinesPerPage = value
        End Set
    End Property

    Public Property txtAppendHeader As String
        Get
            Return mvartxtAppendHeader
        End Get
        Set(ByVal value As String)
            mvartxtAppendHeader = value
        End Set
    End Property

    Public Property chkTaskMS As Boolean
        Get
            Return mvaroptTaskMS
        End Get
        Set(ByVal value As Boolean)
            mvaroptTaskMS = value
        End Set
    End Property

    Public Property chkMEFName As Boolean
        Get
            Return mvaroptMEFname
        End Get
        Set(ByVal value As Boolean)
            mvaroptMEFname = value
        End Set
    End Property

#End Region

End Class
