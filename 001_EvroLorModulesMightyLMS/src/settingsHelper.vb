''' <summary>
''' Gives typed access to the module's settings for one tab module. Each public accessor passes a
''' fixed key and a default to getSetting. getSetting loads the settings Hashtable for that tab
''' module through a new ModuleController and returns the default only when the key is absent. The
''' flag and number accessors then parse the stored text with Boolean.Parse, Integer.Parse or
''' Single.Parse, so a stored value that fails to parse throws instead of falling back to the
''' default. setSetting is the only writer and stores Booleans as text. The private constructor
''' leaves the class usable only through its shared members.
''' </summary>
Public Class settingsHelper
    ''' <summary>
    ''' IsRolesInitialized and the other Initialized accessors return the raw text, default "False",
    ''' rather than a Boolean; setSetting stores Boolean.ToString output, which is "True" or
    ''' "False".
    ''' </summary>
    Public Shared Function IsRolesInitialized(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsIsRolesInitialized", "False")
    End Function

    Public Shared Function IsFacilityTypesInitialized(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsIsFacilityTypesInitialized", "False")
    End Function

    Public Shared Function IsCourseTypesInitialized(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsIsCourseTypesInitialized", "False")
    End Function

    Public Shared Function IsLocationsInitialized(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsIsLocationsInitialized", "False")
    End Function

    Public Shared Function IsPassCriteriaTypesInitialized(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsIsPassCriteriaTypesInitialized", "False")
    End Function

    Public Shared Function LicenseKey(ByVal tabModuleId As Integer) As String
        ' Empty default, so an unconfigured module yields an empty key string.
        Return getSetting(tabModuleId, "MightyLmsLicenseKey", "")
    End Function

    Public Shared Function NotifyCourseAdminsOfStudentTestResults(ByVal tabModuleId As Integer) As Boolean
        ' Boolean.Parse accepts "True" or "False" in any letter case, with surrounding spaces; any
        ' other stored text, including an empty string, throws FormatException.
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsNotifyCourseAdminsOfStudentTestResults", "False"))
    End Function

    Public Shared Function RequireViewCourseForTest(ByVal tabModuleId As Integer) As Boolean
        ' Defaults to True, unlike most flags here, so this requirement applies until the setting
        ' is saved as False.
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsRequireViewCourseForTest", "True"))
    End Function

    Public Shared Function DefaultMaxCourseAttendees(ByVal tabModuleId As Integer) As Integer
        ' Integer.Parse on the stored text; the "0" default is used only when the key is missing,
        ' so a saved empty value throws rather than reading as zero.
        Return Integer.Parse(getSetting(tabModuleId, "MightyLmsDefaultMaxAttendees", "0"))
    End Function

    Public Shared Function DefaultMaxNumberQuestions(ByVal tabModuleId As Integer) As Integer
        ' The question-count defaults are 15 maximum, 10 minimum and 10 to ask; each key is read
        ' on its own, so how they relate once saved depends only on what was stored.
        Return Integer.Parse(getSetting(tabModuleId, "MightyLmsDefaultMaxNumberQuestions", "15"))
    End Function

    Public Shared Function DefaultMinNumberQuestions(ByVal tabModuleId As Integer) As Integer
        Return Integer.Parse(getSetting(tabModuleId, "MightyLmsDefaultMinNumberQuestions", "10"))
    End Function

    Public Shared Function DefaultNumQuestionsToAsk(ByVal tabModuleId As Integer) As Integer
        Return Integer.Parse(getSetting(tabModuleId, "MightyLmsDefaultNumberQuestionsToAsk", "10"))
    End Function

    Public Shared Function AllowedCourseFileUploadExtList(ByVal tabModuleId As Integer) As String
        ' Returns the raw comma-separated extension list as stored, for example "pdf,.doc".
        Return getSetting(tabModuleId, "MightyLmsCourseFileUploadExt", "")
    End Function

    Public Shared Function AllowedCourseFileUploadExtListFormatted(ByVal tabModuleId As Integer) As String
        ' RemoveEmptyEntries drops blanks from doubled or trailing commas, so "pdf,,doc," yields
        ' two entries; an empty setting yields none, and the function then returns an empty
        ' string.
        Dim extList As String() = getSetting(tabModuleId, "MightyLmsCourseFileUploadExt", "").Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
        Dim sb As New System.Text.StringBuilder

        For Each ext As String In extList
            ' TrimStart removes every leading dot before one dot is added back, so "pdf" and
            ' "..doc" each come out with a single dot, building ".pdf, .doc, " before the final
            ' trim.
            sb.Append("." + ext.TrimStart(".") + ", ")
        Next

        Return sb.ToString.TrimEnd(", ")
    End Function

    Public Shared Function RetirementDateInterval(ByVal tabModuleId As Integer) As Integer
        Return Integer.Parse(getSetting(tabModuleId, "MightyLmsRetirementDateInterval", "0"))
    End Function

    Public Shared Function UseExternalSupport(ByVal tabModuleId As Integer) As Boolean
        ' The flag and the URL below are separate keys; the URL defaults to empty and is returned
        ' even when this flag is False.
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsUseExternalSupport", "False"))
    End Function

    Public Shared Function ExternalSupportURL(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsExternalSupportURL", "")
    End Function

    Public Shared Function DisplayCorrectAnswersDuringTest(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsDisplayCorrectAnswersDuringTest", "True"))
    End Function

    Public Shared Function AllowMultiRegSameCourse(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsAllowMultiRegSameCourse", "False"))
    End Function

    Public Shared Function MaxNumberActiveCourses(ByVal tabModuleId As Integer) As Integer
        Return Integer.Parse(getSetting(tabModuleId, "MightyLmsMaxNumberActiveCourses", "1"))
    End Function

    Public Shared Function MaxNumCEUsFacilityTypeIsPrimary(ByVal tabModuleId As Integer) As Single
        ' Single.Parse uses the current thread culture, so a stored "1.5" reads as 1.5 only under
        ' a culture whose decimal separator is a dot; the same holds for the other two CEU limits
        ' and for BottomSpacing.
        Return Single.Parse(getSetting(tabModuleId, "MightyLmsMaxNumCEUsFacilityTypeIsPrimary", "0"))
    End Function

    Public Shared Function MaxNumCEUsFacilityTypeIsAffiliate(ByVal tabModuleId As Integer) As Single
        Return Single.Parse(getSetting(tabModuleId, "MightyLmsMaxNumCEUsFacilityTypeIsAffiliate", "0"))
    End Function

    Public Shared Function MaxNumCEUsFacilityTypeIsOther(ByVal tabModuleId As Integer) As Single
        Return Single.Parse(getSetting(tabModuleId, "MightyLmsMaxNumCEUsFacilityTypeIsOther", "0"))
    End Function

    Public Shared Function StudentProfileMisc1(ByVal tabModuleId As Integer) As String
        ' The four Misc labels default to empty; ShowMisc1 to ShowMisc4 further down are separate
        ' flag keys.
        Return getSetting(tabModuleId, "MightyLmsStudentProfileMisc1", "")
    End Function

    Public Shared Function StudentProfileMisc2(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsStudentProfileMisc2", "")
    End Function

    Public Shared Function StudentProfileMisc3(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsStudentProfileMisc3", "")
    End Function

    Public Shared Function StudentProfileMisc4(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsStudentProfileMisc4", "")
    End Function

    Public Shared Function ShowRemainingCEUs(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowRemainingCEUs", "True"))
    End Function

    Public Shared Function AllowCertificates(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsAllowCertificates", "True"))
    End Function

    Public Shared Function CertTitle(ByVal tabModuleId As Integer) As String
        ' When the key is unset, this placeholder text is returned as the actual value, as with
        ' the other text accessors below that have non-empty defaults.
        Return getSetting(tabModuleId, "MightyLmsCertTitle", "Certificate Title")
    End Function

    Public Shared Function CertBackgroundImage(ByVal tabModuleId As Integer) As String
        ' Empty default, unlike the neighbouring certificate text settings.
        Return getSetting(tabModuleId, "MightyLmsCertBackgroundImage", "")
    End Function

    Public Shared Function ShowProfessionFacilitySection(ByVal tabModuleId As Integer) As Boolean
        ' Every section and field visibility flag from here to ShowMisc4 defaults to False;
        ' section flags and field flags are independent keys, and nothing here combines them.
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowProfessionFacilitySection", "False"))
    End Function

    Public Shared Function ShowProfession(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowProfession", "False"))
    End Function

    Public Shared Function ShowFacility(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowFacility", "False"))
    End Function

    Public Shared Function ShowAddressSection(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowAddressSection", "False"))
    End Function

    Public Shared Function ShowAddress1(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowAddress1", "False"))
    End Function

    Public Shared Function ShowAddress2(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowAddress2", "False"))
    End Function

    Public Shared Function ShowCity(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowCity", "False"))
    End Function

    Public Shared Function ShowStateRegion(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowStateRegion", "False"))
    End Function

    Public Shared Function ShowCountry(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowCountry", "False"))
    End Function

    Public Shared Function ShowPostalCode(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowPostalCode", "False"))
    End Function

    Public Shared Function ShowPhone(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowPhone", "False"))
    End Function

    Public Shared Function ShowMiscSection(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowMiscSection", "False"))
    End Function

    Public Shared Function ShowMisc1(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowMisc1", "False"))
    End Function

    Public Shared Function ShowMisc2(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowMisc2", "False"))
    End Function

    Public Shared Function ShowMisc3(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowMisc3", "False"))
    End Function

    Public Shared Function ShowMisc4(ByVal tabModuleId As Integer) As Boolean
        Return Boolean.Parse(getSetting(tabModuleId, "MightyLmsShowMisc4", "False"))
    End Function

    Public Shared Function CourseCompletionIntro(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsCourseCompletionIntro", "Course Completion Introduction")
    End Function

    Public Shared Function EducatorCredentials(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsEducatorCredentials", "Editor Credentials")
    End Function

    Public Shared Function CEUDescriptor(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsCEUDescriptor", "CEU Descriptor")
    End Function

    Public Shared Function SignatorProfessionalName(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsSignatorProfessionalName", "Signator's Professional Name")
    End Function

    Public Shared Function SignatorTitle(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsSignatorTitle", "Signator Title")
    End Function

    Public Shared Function BottomSpacing(ByVal tabModuleId As Integer) As Single
        ' Default 75, parsed as Single under the current culture.
        Return Single.Parse(getSetting(tabModuleId, "MightyLmsBottomSpacing", "75"))
    End Function
    Public Shared Function EducatorInfo(ByVal tabModuleId As Integer) As String
        Return getSetting(tabModuleId, "MightyLmsEducatorInfo", "Educator Info")
    End Function
#Region "private core functionality"
    ''' <summary>
    ''' Private constructor; every member is Shared, so no instance is needed.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Builds a new ModuleController and asks it for the settings Hashtable on every call; any
    ''' caching is left to ModuleController.
    ''' </summary>
    Private Shared Function getSetting(ByVal tabModuleId As Integer, ByVal keyName As String, ByVal defaultSettingValue As String) As String
        Dim _moduleController As New DotNetNuke.Entities.Modules.ModuleController
        Dim _settingsHashtable As Hashtable = _moduleController.GetTabModuleSettings(tabModuleId)

        'if the key is not present, return the passed default
        If Not _settingsHashtable.ContainsKey(keyName) Then
            ' Only an absent key triggers the default; a key that is present with empty text
            ' returns that empty text.
            Return defaultSettingValue
        End If
        'otherwise, convert the value to a string and return
        getSetting = CStr(_settingsHashtable(keyName))
    End Function

#Region "Facility Type Setting Functionality"
    ''' <summary>
    ''' Public pass-through for arbitrary keys; its parameter order is key then id, the reverse of
    ''' getSetting.
    ''' </summary>
    Public Shared Function GetTabModuleSetting(ByVal keyName As String, ByVal tabModuleID As Integer) As String
        Return getSetting(tabModuleID, keyName, String.Empty)
    End Function

    ''' <summary>
    ''' Same as the overload above, but with a default chosen by the caller.
    ''' </summary>
    Public Shared Function GetTabModuleSetting(ByVal keyName As String, ByVal tabModuleID As Integer, ByVal defaultSettingValue As String) As String
        Return getSetting(tabModuleID, keyName, defaultSettingValue)
    End Function

    ''' <summary>
    ''' Only Boolean values can be written; value.ToString stores "True" or "False", which both the
    ''' Boolean.Parse accessors and the Initialized text accessors read back.
    ''' </summary>
    Public Shared Sub setSetting(ByVal tabModuleID As Integer, ByVal keyName As String, ByVal value As Boolean)
        Dim _moduleController As New DotNetNuke.Entities.Modules.ModuleController
        _moduleController.UpdateTabModuleSetting(tabModuleID, keyName, value.ToString)
    End Sub
#End Region
#End Region
End Class
