Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core
    Public Class BillRefundBLL
        ''' <summary>The database server's current date as "dd/MM/yyyy".</summary>
        Public Function GetDate() As String
            Return SqlHelper.ExecuteScalar("SELECT DATE_FORMAT(CURDATE(), '%d/%m/%Y')").ToString()
        End Function
    End Class
End Namespace
