' Works out a student's yearly credit cap from their facility relationship and adds up the credits
' earned in the current calendar year. StudentFacilityRelationship maps the student's facility
' record to one of three categories, and StudentAnnualCredits picks the matching module setting.
' StudentCreditsThisYearToDate sums the CEUs of passed courses completed this year, so callers can
' compare the two values.
Imports EvroLor.Modules.MightyLMS.SqlDataProvider

''' <summary>
''' Basic logic code for facility credits
''' </summary>
''' <remarks></remarks>
Public Class facilityCreditHelper

    Public Enum FacilityRelationship
        Primary
        Affiliate
        Other
    End Enum

    Public Shared Function StudentFacilityRelationship(ByVal StudentID As Integer) As FacilityRelationship

        ' The facility record is looked up by the student ID.
        Dim sfi As StudentFacilityInfo = StudentFacilityController.StudentFacility_SelectByID(StudentID)
        ' Affiliate is tested first, so a record flagged both affiliate and other counts as
        ' Affiliate, and a record with neither flag counts as Primary.
        If sfi.IsAffiliate Then
            Return FacilityRelationship.Affiliate
        ElseIf sfi.IsOther Then
            Return FacilityRelationship.Other
        Else
            Return FacilityRelationship.Primary
        End If

    End Function


    ''' <summary>
    ''' Returns the maximum CEUs setting for this tab module that matches the student's relationship
    ''' category.
    ''' </summary>
    Public Shared Function StudentAnnualCredits(ByVal StudentId As Integer, ByVal TabModuleId As Integer) As Single

        ' get the students facility relationship
        Select Case StudentFacilityRelationship(StudentId)
            Case FacilityRelationship.Primary
                Return settingsHelper.MaxNumCEUsFacilityTypeIsPrimary(TabModuleId)
            Case FacilityRelationship.Affiliate
                Return settingsHelper.MaxNumCEUsFacilityTypeIsAffiliate(TabModuleId)
            Case FacilityRelationship.Other
                Return settingsHelper.MaxNumCEUsFacilityTypeIsOther(TabModuleId)
        End Select

    End Function

    Public Shared Function StudentCreditsThisYearToDate(ByVal ModuleId As Integer, ByVal StudentId As Integer) As Single

        Dim StudentCredits As List(Of CourseStudentsCoursesDataInfo) = CourseStudentsCoursesDataController.CourseStudentsCoursesData_SelectBy_StudentID(ModuleId, StudentId, True)

        Dim ThisYearsTotalCredits As Single = 0

        For Each scc As CourseStudentsCoursesDataInfo In StudentCredits
            ' Only passed courses completed in the server's current year count; for example,
            ' passes of 1.5 and 2 CEUs plus one failed course give 3.5.
            If scc.DateCompleted.Year = Now.Year AndAlso _
            scc.HasPassed Then
                ThisYearsTotalCredits = ThisYearsTotalCredits + scc.CEUs
            End If
        Next

        Return ThisYearsTotalCredits

    End Function


End Class
