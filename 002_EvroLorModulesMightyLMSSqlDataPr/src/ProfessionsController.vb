' Persists professions through DotNetNuke stored procedures. Each profession has a name, a
' description, a CEU eligibility flag and four numbered "required" flags. Writes unpack a
' ProfessionsInfo into positional parameters, and reads let CBO rebuild ProfessionsInfo objects
' from result rows. Insert records the returned key on the caller's object, after which Update and
' Delete on the same instance target that row. Listing is by module.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports DotNetNuke
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities.Users
Imports DotNetNuke.Services.Mail
Imports DotNetNuke.Services.Localization



''' -----------------------------------------------------------------------------
''' <summary>
''' The Controller class for Professions
''' </summary>
''' -----------------------------------------------------------------------------
Public Class ProfessionsController

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
    Public Shared Sub Professions_Insert(ByVal ProfessionsInfo As ProfessionsInfo)

        ' Ten positional arguments. The five Boolean flags sit next to each other, so reordering
        ' them would still compile but send each flag to the wrong parameter.
        Dim newID As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_Professions_Insert", _
                        dataUtility.GetNull(ProfessionsInfo._ModuleID), _
                        dataUtility.GetNull(ProfessionsInfo.ProfessionName), _
                        dataUtility.GetNull(ProfessionsInfo.ProfessionDesc), _
                        dataUtility.GetNull(ProfessionsInfo.IsEligibleForCEUs), _
                        dataUtility.GetNull(ProfessionsInfo.IsMisc1Required), _
                        dataUtility.GetNull(ProfessionsInfo.IsMisc2Required), _
                        dataUtility.GetNull(ProfessionsInfo.IsMisc3Required), _
                        dataUtility.GetNull(ProfessionsInfo.IsMisc4Required), _
                        dataUtility.GetNull(ProfessionsInfo.CreatedByUser), _
                        dataUtility.GetNull(ProfessionsInfo.CreatedDate))

        ' For example, a returned 11 becomes ProfessionID 11 on the caller's object.
        ProfessionsInfo.ProfessionID = newID

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub Professions_Update(ByVal ProfessionsInfo As ProfessionsInfo)

        ' ProfessionID leads, followed by the same ten insert values, eleven arguments in all.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Professions_Update", _
                        dataUtility.GetNull(ProfessionsInfo.ProfessionID), _
                        dataUtility.GetNull(ProfessionsInfo._ModuleID), _
                        dataUtility.GetNull(ProfessionsInfo.ProfessionName), _
                        dataUtility.GetNull(ProfessionsInfo.ProfessionDesc), _
                        dataUtility.GetNull(ProfessionsInfo.IsEligibleForCEUs), _
                        dataUtility.GetNull(ProfessionsInfo.IsMisc1Required), _
                        dataUtility.GetNull(ProfessionsInfo.IsMisc2Required), _
                        dataUtility.GetNull(ProfessionsInfo.IsMisc3Required), _
                        dataUtility.GetNull(ProfessionsInfo.IsMisc4Required), _
                        dataUtility.GetNull(ProfessionsInfo.CreatedByUser), _
                        dataUtility.GetNull(ProfessionsInfo.CreatedDate))

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
    Public Shared Sub Professions_Delete(ByVal ProfessionsInfo As ProfessionsInfo)

        ' Uses ProfessionID alone; the other fields are ignored.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_Professions_Delete", ProfessionsInfo.ProfessionID)

    End Sub

 <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function Professions_SelectByID(ByVal ProfessionID As Integer) As ProfessionsInfo

        ' Returns Nothing when the ID matches no row.
        Return CBO.FillObject(Of ProfessionsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Professions_SelectByID", ProfessionID))

    End Function

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
Public Shared Function Professions_SelectAll(ByVal ModuleID As Integer) As List(Of ProfessionsInfo)

     ' Builds the list row by row, or returns an empty list when no rows come back.
     Return CBO.FillCollection(Of ProfessionsInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_Professions_SelectALL", ModuleID))

    End Function


End Class
