' Loads the facility details of one student. The student ID goes to a select procedure, and CBO
' maps the first returned row onto a StudentFacilityInfo, or returns Nothing when there is no row.
#Region " Namespaces "
Imports System.ComponentModel
Imports System
Imports System.Data
Imports DotNetNuke
Imports DotNetNuke.Common.Utilities
#End Region

Public Class StudentFacilityController

#Region "Public Methods"

    <DataObjectMethodAttribute(DataObjectMethodType.Select)> _
    Public Shared Function StudentFacility_SelectByID(StudentID As Integer) As StudentFacilityInfo

        Return CBO.FillObject(Of StudentFacilityInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_StudentFacility_SelectByID", StudentID))

    End Function


#End Region

End Class
