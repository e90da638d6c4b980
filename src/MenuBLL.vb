Imports System.IO
Namespace Cylaza.Mediware.CAS.Domain
Public Class MenuBLL
    ' Returns the rows of App_Data\UserMenu.xml whose six columns equal the six values, in file order.
    Public Function GetUserMenuData(ByVal HoCode As String, ByVal UserCode As String, ByVal UserName As String, ByVal [Module] As String, ByVal RightType As String, ByVal MenuType As String) As DataTable
        Dim dsMenu As New DataSet
        dsMenu.ReadXml(Path.Combine(System.Web.HttpRuntime.AppDomainAppPath, "App_Data", "UserMenu.xml"))
        ' Clone copies only the columns, so matching rows can be added to an empty table with the
        ' same schema.
        Dim dtMenu As DataTable = dsMenu.Tables(0).Clone()
        Dim sColumns() As String = {"HoCode", "UserCode", "UserName", "Module", "RightType", "MenuType"}
        Dim sValues() As String = {HoCode, UserCode, UserName, [Module], RightType, MenuType}
        For Each dr As DataRow In dsMenu.Tables(0).Rows
            Dim bMatch As Boolean = True
            For i As Integer = 0 To sColumns.Length - 1
                ' A row lacking an attribute holds DBNull there, which never equals a string, so
                ' such a row never matches. Matching is case-sensitive.
                If Not dr(sColumns(i)).Equals(sValues(i)) Then bMatch = False
            Next
            ' ImportRow copies the row, because a row that belongs to one table cannot be added to
            ' another.
            If bMatch Then dtMenu.ImportRow(dr)
        Next
        Return dtMenu
    End Function
End Class
End Namespace
