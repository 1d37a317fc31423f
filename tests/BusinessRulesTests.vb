Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.SqlDataLayer
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The rules that the page's jobs rest on, against the database that scripts/db.sh loads.</summary>
Public Class BusinessRulesTests
    ''' <summary>
    ''' xUnit creates a new class instance for each test, and the assembly attribute runs tests one
    ''' after another because they all write to the same database.
    ''' </summary>
    Private ReadOnly _registration As New RegistrationBLL()
    Private ReadOnly _genFunction As New GenFunction()

    ''' <summary>
    ''' Field values are fixed and only the serial number varies, so each test takes a fresh number
    ''' from GetMLCNo.
    ''' </summary>
    Private Function NewEntry(slno As String) As MLCEntryDto
        Return New MLCEntryDto With {
            .ML_SLNO = slno, .PtNo = "OP1001", .ML_CODE = "RTA", .DO_CODE = "D01", .MLC_PLACE = "NH 66",
            .MLC_BROUGHT = "A passer-by", .MLD_ARRIVAL = New DateTime(2026, 3, 4, 21, 5, 9), .mhcode = "H01", .US_CODE = "ADMIN"}
    End Function

    <Fact>
    Public Sub SavingANewEntryMovesTheNextNumberOnAndAStoredNumberIsNotAddedAgain()
        ' The next free number is read before saving, so the test does not depend on how many
        ' entries earlier tests stored.
        Dim number As String = _registration.GetMLCNo()
        Assert.True(_registration.SaveMlcEntry(NewEntry(number), "A"))
        ' GetMLCNo derives from MAX(ML_SLNO), so after storing number n it must return n + 1; for
        ' example, 7 becomes 8.
        Assert.Equal(CInt(number) + 1, CInt(_registration.GetMLCNo()))

        Dim again As MLCEntryDto = NewEntry(number)
        again.MLC_PLACE = "Somewhere else"
        ' A second "A" save with the same number hits INSERT IGNORE, affects no row and returns
        ' False, and the first stored place stays.
        Assert.False(_registration.SaveMlcEntry(again, "A"))
        Assert.Equal("NH 66", _registration.MLCDetails(number).Rows(0)("MLC_PLACE"))
    End Sub

    <Fact>
    Public Sub EditingChangesTheEntryAndItsArrivalReadsBackInThePagesForm()
        Dim number As String = _registration.GetMLCNo()
        _registration.SaveMlcEntry(NewEntry(number), "A")
        Dim edited As MLCEntryDto = NewEntry(number)
        edited.DO_CODE = "D02"
        ' An afternoon time checks the 12-hour form: 14:30 must read back as 02:30:00 PM.
        edited.MLD_ARRIVAL = New DateTime(2026, 3, 5, 14, 30, 0)
        Assert.True(_registration.SaveMlcEntry(edited, "E"))

        Dim row As DataRow = _registration.MLCDetails(number).Rows(0)
        Assert.Equal("D02", row("DO_CODE"))
        Assert.Equal("05/03/2026 02:30:00 PM", row("MLD_ARRIVAL"))
        Dim arrival As DateTime
        ' Parsing the text with the page's format must give back the exact arrival, so the
        ' DATE_FORMAT pattern and this .NET format string must stay in step.
        Assert.True(_genFunction.ConvertToDate(row("MLD_ARRIVAL").ToString(), arrival, "dd/MM/yyyy hh:mm:ss tt"))
        Assert.Equal(edited.MLD_ARRIVAL, arrival)
    End Sub

    <Fact>
    Public Sub EditingAMissingNumberWritesNothing()
        ' This number is above the highest stored one, so the UPDATE matches no row.
        Dim missing As String = (CInt(_registration.GetMLCNo()) + 100).ToString()
        Assert.False(_registration.SaveMlcEntry(NewEntry(missing), "E"))
        Assert.Equal(0, _registration.MLCDetails(missing).Rows.Count)
    End Sub

    <Fact>
    Public Sub ConvertToDateRefusesTextOfAnotherFormAndLeavesTheDate()
        Dim value As New DateTime(2000, 1, 1)
        ' Text in another layout fails TryParseExact, and ConvertToDate assigns result only on
        ' success, so the ByRef value keeps what it held.
        Assert.False(_genFunction.ConvertToDate("2026-03-05 14:30", value, "dd/MM/yyyy hh:mm:ss tt"))
        Assert.Equal(New DateTime(2000, 1, 1), value)
    End Sub

    <Fact>
    Public Sub PatientChecksTellUnknownDeadAndBlockedPatients()
        ' The counts come back as text, so they are compared with the strings "0" and "1".
        Assert.Equal("0", _registration.CheckValidOpNumber("OP9999"))
        Assert.Equal("1", _registration.CheckValidOpNumber("OP1001"))
        Assert.Equal("0", _registration.CheckDeathOfPatient("OP1001", 0))
        ' NotEqual "0" is used rather than Equal "1" because CheckDeathOfPatient returns a count
        ' of register rows, which may be more than one.
        Assert.NotEqual("0", _registration.CheckDeathOfPatient("OP1003", 0))
        Assert.Equal("N", _registration.CheckBlockPatient("OP1001").Rows(0)("PTC_STOP"))
        Dim blocked As DataRow = _registration.CheckBlockPatient("OP1004").Rows(0)
        Assert.Equal("Y", blocked("PTC_STOP"))
        Assert.Equal("Outstanding dues", blocked("PtMsg"))
    End Sub

    <Fact>
    Public Sub PatientNumberConvertGivesTheStoredForm()
        Dim patients As New PatientBLL()
        ' Trimming, upper-casing and removing every non-letter, non-digit character turn "
        ' op-1001 " into OP1001; text made only of separators becomes empty.
        Assert.Equal("OP1001", patients.PatientNumberConvert("  op-1001 "))
        Assert.Equal("", patients.PatientNumberConvert(" -/ "))
    End Sub

    <Fact>
    Public Sub UserRightsComeFromTheStoredRowAndAreAllFalseWithoutOne()
        Dim users As New UserProfileDAL()
        ' Rights are read per hospital: the same user, module and form give rights in H01 and all
        ' False in H02, where no row is stored.
        Dim admin As UserRightsDto = users.GetUserRightsByUniqueid("ADMIN", "OP", "MLCENTRY", "H01")
        Assert.True(admin.Add AndAlso admin.Edit)
        Assert.False(admin.Delete)
        Dim nobody As UserRightsDto = users.GetUserRightsByUniqueid("ADMIN", "OP", "MLCENTRY", "H02")
        Assert.False(nobody.Add OrElse nobody.Edit OrElse nobody.Delete)
    End Sub

    <Fact>
    Public Sub SalutationsComeAllOrOneWithTheirGender()
        ' An empty code matches every row through the @code = '' branch of the WHERE clause.
        Assert.True(_registration.GetSalutationForRegistration("").Rows.Count > 1)
        ' A non-empty code selects by SA_CODE, and SAC_SEX comes back with the row.
        Dim one As DataTable = _registration.GetSalutationForRegistration("2")
        Assert.Equal(1, one.Rows.Count)
        Assert.Equal("F", one.Rows(0)("SAC_SEX"))
    End Sub
End Class
