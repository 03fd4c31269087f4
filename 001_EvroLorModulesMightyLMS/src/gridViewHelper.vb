' Selects the first data row in a GridView whose Label, found by the given control ID, shows the
' item ID.
Imports DotNetNuke.Common.Utilities
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Logic code for GridView
''' </summary>
''' <remarks></remarks>
Public Class gridViewHelper

    Public Shared Sub selectGridViewRowByItemId(ByVal itemId As Integer, ByVal gv As GridView, ByVal labelControlId As String)

        For Each gvr As GridViewRow In gv.Rows

            ' Header and footer rows are skipped. The label text must parse as an integer or CInt
            ' throws, and with no match the selection stays as it was.
            If gvr.RowType = DataControlRowType.DataRow AndAlso _
               CInt(CType(gvr.FindControl(labelControlId), Label).Text) = itemId Then

                gv.SelectedIndex = gvr.RowIndex
                Exit For

            End If

        Next

    End Sub

End Class
