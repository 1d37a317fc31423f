Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.SqlDataLayer
Imports MySqlConnector

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Patient registration look-ups and the medico-legal case register.</summary>
    Public Class RegistrationBLL
        ''' <summary>All salutations when code is empty, else that one.</summary>
        Public Function GetSalutationForRegistration(code As String) As DataTable
            Return SqlHelper.GetDataTable(
                "SELECT SA_CODE AS SaCode, SA_ALIAS AS SaAlias, SAC_SEX FROM salutation WHERE @code = '' OR SA_CODE = @code ORDER BY SA_CODE",
                New MySqlParameter("@code", If(code, "")))
        End Function

        ''' <summary>All doctors when code is empty, else that one.</summary>
        Public Function GetDoctors(code As String) As DataTable
            Return SqlHelper.GetDataTable(
                "SELECT DO_CODE AS DOCODE, DO_NAME AS DocName FROM doctor WHERE @code = '' OR DO_CODE = @code ORDER BY DO_NAME",
                New MySqlParameter("@code", If(code, "")))
        End Function

        ''' <summary>All MLC types when code is empty, else that one.</summary>
        Public Function GetMlcTy(code As String) As DataTable
            Return SqlHelper.GetDataTable(
                "SELECT ML_CODE, MLC_DESC FROM mlc_type WHERE @code = '' OR ML_CODE = @code ORDER BY MLC_DESC",
                New MySqlParameter("@code", If(code, "")))
        End Function

        ''' <summary>The next MLC serial number: one past the highest stored, 1 when none.</summary>
        Public Function GetMLCNo() As String
            Return SqlHelper.ExecuteScalar("SELECT COALESCE(MAX(ML_SLNO), 0) + 1 FROM mlc_entry").ToString()
        End Function

        ''' <summary>One MLC entry, its arrival as "dd/MM/yyyy hh:mm:ss tt".</summary>
        Public Function MLCDetails(slno As String) As DataTable
            Return SqlHelper.GetDataTable(
                "SELECT PT_NO, ML_CODE, MLC_PLACE, MLC_BROUGHT, DATE_FORMAT(MLD_ARRIVAL, '%d/%m/%Y %h:%i:%s %p') AS MLD_ARRIVAL, DO_CODE FROM mlc_entry WHERE ML_SLNO = @slno",
                New MySqlParameter("@slno", slno))
        End Function

        ''' <summary>How many patients have that number, as text: "0" when none.</summary>
        Public Function CheckValidOpNumber(ptNo As String) As String
            Return SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM patient WHERE PT_NO = @pt", New MySqlParameter("@pt", ptNo)).ToString()
        End Function

        ''' <summary>"0" unless the patient is in the death register.</summary>
        Public Function CheckDeathOfPatient(ptNo As String, admissionNo As Integer) As String
            Return SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM death_register WHERE PT_NO = @pt", New MySqlParameter("@pt", ptNo)).ToString()
        End Function

        ''' <summary>The patient's block flag (PTC_STOP, "Y" when blocked) and message (PtMsg).</summary>
        Public Function CheckBlockPatient(ptNo As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT PTC_STOP, PTC_MSG AS PtMsg FROM patient WHERE PT_NO = @pt", New MySqlParameter("@pt", ptNo))
        End Function

        ''' <summary>The patient's registration, with the names of the region and the kin's relation.</summary>
        Public Function GetPatientById(ptNo As String, name As String, mobile As String, fromDate As String, toDate As String, mode As String) As DataTable
            Return SqlHelper.GetDataTable(
                "SELECT p.FIRSTNAME, p.PTC_PTNAME, p.PTD_DOB, p.PTN_YEARAGE, p.PTN_MONTHAGE, p.PTN_DAYAGE, p.PTD_DATE," &
                " p.PTC_LOADD1, p.PTC_LOADD2, p.PTC_LOADD3, p.PTC_LOADD4, g.RG_NAME AS REGION, p.RG_CODE AS REGIONCODE," &
                " p.PTC_LOPIN, p.PTC_MOBILE, p.PTC_RELATION AS NextOfKin, r.RE_NAME AS KINRELATION, p.RE_CODE AS RELATIONCODE," &
                " p.SA_CODE AS SalutationCode, p.PTC_SEX, p.PTC_EMAIL" &
                " FROM patient p LEFT JOIN region g ON g.RG_CODE = p.RG_CODE LEFT JOIN relation r ON r.RE_CODE = p.RE_CODE" &
                " WHERE p.PT_NO = @pt",
                New MySqlParameter("@pt", ptNo))
        End Function

        ''' <summary>
        ''' Type "A" inserts the entry unless its number is stored already; type "E" updates the
        ''' entry with that number. True only when a row was written.
        ''' </summary>
        Public Function SaveMlcEntry(entry As MLCEntryDto, type As String) As Boolean
            Dim parameters() As MySqlParameter = {
                New MySqlParameter("@slno", entry.ML_SLNO), New MySqlParameter("@pt", entry.PtNo),
                New MySqlParameter("@mlcode", entry.ML_CODE), New MySqlParameter("@docode", entry.DO_CODE),
                New MySqlParameter("@place", entry.MLC_PLACE), New MySqlParameter("@brought", entry.MLC_BROUGHT),
                New MySqlParameter("@arrival", entry.MLD_ARRIVAL), New MySqlParameter("@mhcode", entry.mhcode),
                New MySqlParameter("@user", entry.US_CODE)}
            Dim sql As String
            If type = "E" Then
                sql = "UPDATE mlc_entry SET PT_NO = @pt, ML_CODE = @mlcode, DO_CODE = @docode, MLC_PLACE = @place, MLC_BROUGHT = @brought," &
                      " MLD_ARRIVAL = @arrival, MH_CODE = @mhcode, US_CODE = @user WHERE ML_SLNO = @slno"
            Else
                sql = "INSERT IGNORE INTO mlc_entry (ML_SLNO, PT_NO, ML_CODE, DO_CODE, MLC_PLACE, MLC_BROUGHT, MLD_ARRIVAL, MH_CODE, US_CODE)" &
                      " VALUES (@slno, @pt, @mlcode, @docode, @place, @brought, @arrival, @mhcode, @user)"
            End If
            Return SqlHelper.ExecuteNonQuery(sql, parameters) > 0
        End Function
    End Class
End Namespace
