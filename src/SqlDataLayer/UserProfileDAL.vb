Imports Cylaza.Mediware.CAS.Domain
Imports MySqlConnector

Namespace Cylaza.Mediware.CAS.SqlDataLayer
    Public Class UserProfileDAL
        ''' <summary>The stored rights of a user on one form of a module in one hospital; none when nothing is stored.</summary>
        Public Function GetUserRightsByUniqueid(userCode As String, moduleName As String, formId As String, hospitalCode As String) As UserRightsDto
            ' Every right starts False, so a user with no matching row gets no rights at all.
            Dim rights As New UserRightsDto()
            ' All four keys must match, so the same user and form in another hospital is a
            ' separate row.
            Dim table As DataTable = SqlHelper.GetDataTable(
                "SELECT UR_ADD, UR_EDIT, UR_DELETE FROM user_rights WHERE US_CODE = @user AND UR_MODULE = @module AND UR_FORM = @form AND HO_CODE = @hospital",
                New MySqlParameter("@user", userCode), New MySqlParameter("@module", moduleName),
                New MySqlParameter("@form", formId), New MySqlParameter("@hospital", hospitalCode))
            ' When several rows match, only the first one is read.
            If table.Rows.Count > 0 Then
                ' Only the exact text "Y" grants a right. Any other value, including lower-case y
                ' or DBNull (whose ToString is empty), reads as False.
                rights.Add = table.Rows(0)("UR_ADD").ToString() = "Y"
                rights.Edit = table.Rows(0)("UR_EDIT").ToString() = "Y"
                rights.Delete = table.Rows(0)("UR_DELETE").ToString() = "Y"
            End If
            Return rights
        End Function
    End Class
End Namespace
