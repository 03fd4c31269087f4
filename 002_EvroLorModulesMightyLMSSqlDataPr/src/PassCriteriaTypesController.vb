' Saves and loads pass criteria types through DotNetNuke stored procedures. It turns
' PassCriteriaTypesInfo objects into positional parameters, and CBO turns result rows back into
' objects. A type has only a module, a name and creator details, so the write lists are short.
' PassCriteriaTypes_Init runs for a module and a user. Insert hands the new key back on the
' caller's object, and Update and Delete find rows by that key.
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
''' The Controller class for PassCriteriaTypes
''' </summary>
''' -----------------------------------------------------------------------------
Public Class PassCriteriaTypesController

    ''' <summary>
    ''' Passes the module ID and then the user ID; the procedure decides what gets set up. It is
    ''' tagged as an Update method for data source tools.
    ''' </summary>
    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub PassCriteriaTypes_Init(ByVal moduleID As Integer, ByVal userID As Integer)

        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_PassCriteriaTypes_Init", moduleID, userID)

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Insert)> _
    Public Shared Sub PassCriteriaTypes_Insert(ByVal PassCriteriaTypesInfo As PassCriteriaTypesInfo)

        ' Four values, ordered to match the procedure's parameters because binding is by position.
        Dim newID As Integer = DotNetNuke.Data.DataProvider.Instance().ExecuteScalar(Of Integer)("EvroLorMLMS_PassCriteriaTypes_Insert", _
                        dataUtility.GetNull(PassCriteriaTypesInfo._ModuleID), _
                        dataUtility.GetNull(PassCriteriaTypesInfo.CriteriaName), _
                        dataUtility.GetNull(PassCriteriaTypesInfo.CreatedByUser), _
                        dataUtility.GetNull(PassCriteriaTypesInfo.CreatedDate))

        ' For example, a returned 5 becomes PassCriteriaTypeID 5 on this instance.
        PassCriteriaTypesInfo.PassCriteriaTypeID = newID

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Update)> _
    Public Shared Sub PassCriteriaTypes_Update(ByVal PassCriteriaTypesInfo As PassCriteriaTypesInfo)

        ' Sends the key first, then the four insert values in the same order.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_PassCriteriaTypes_Update", _
                        dataUtility.GetNull(PassCriteriaTypesInfo.PassCriteriaTypeID), _
                        dataUtility.GetNull(PassCriteriaTypesInfo._ModuleID), _
                        dataUtility.GetNull(PassCriteriaTypesInfo.CriteriaName), _
                        dataUtility.GetNull(PassCriteriaTypesInfo.CreatedByUser), _
                        dataUtility.GetNull(PassCriteriaTypesInfo.CreatedDate))

    End Sub

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Delete)> _
    Public Shared Sub PassCriteriaTypes_Delete(ByVal PassCriteriaTypesInfo As PassCriteriaTypesInfo)

        ' Only the key is sent.
        DotNetNuke.Data.DataProvider.Instance().ExecuteNonQuery("EvroLorMLMS_PassCriteriaTypes_Delete", PassCriteriaTypesInfo.PassCriteriaTypeID)

    End Sub

 <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
    Public Shared Function PassCriteriaTypes_SelectByID(ByVal PassCriteriaTypeID As Integer) As PassCriteriaTypesInfo

        ' Returns Nothing when no row matches.
        Return CBO.FillObject(Of PassCriteriaTypesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_PassCriteriaTypes_SelectByID", PassCriteriaTypeID))

    End Function

    <System.ComponentModel.DataObjectMethod(System.ComponentModel.DataObjectMethodType.Select)> _
Public Shared Function PassCriteriaTypes_SelectAll(ByVal ModuleID As Integer) As List(Of PassCriteriaTypesInfo)

     ' Gives an empty list, not Nothing, when the procedure returns no rows.
     Return CBO.FillCollection(Of PassCriteriaTypesInfo)(DotNetNuke.Data.DataProvider.Instance().ExecuteReader("EvroLorMLMS_PassCriteriaTypes_SelectALL", ModuleID))

    End Function


End Class
