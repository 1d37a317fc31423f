Imports System.Net
Imports System.Net.Http
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.SqlDataLayer
Imports MySqlConnector
Imports Xunit

''' <summary>Each job of the MLC Entry page, through the running site (nginx, fastcgi-mono-server4, MariaDB).</summary>
Public Class PageTests
    ''' <summary>
    ''' The Module query value is part of every request here, and the edit address is built by
    ''' appending mlslno to this path.
    ''' </summary>
    Private Const PagePath As String = "/OP/MLCEntry.aspx?Module=OP"
    Private ReadOnly _registration As New RegistrationBLL()

    ''' <summary>
    ''' Builds the client call that the page must emit for a warning. Tests search the HTML for this
    ''' exact text, so quoting and spacing must match the page's output.
    ''' </summary>
    Private Shared Function Warning(message As String) As String
        Return "ShowError('Warning','" & message & "')"
    End Function

    ''' <summary>
    ''' Reads the row straight from the database, not through the page, and returns Nothing when the
    ''' number is not stored, so a refused save can be shown to have written nothing.
    ''' </summary>
    Private Shared Function StoredEntry(slno As String) As DataRow
        Dim rows As DataTable = SqlHelper.GetDataTable("SELECT * FROM mlc_entry WHERE ML_SLNO = @slno", New MySqlParameter("@slno", slno))
        Return If(rows.Rows.Count = 0, Nothing, rows.Rows(0))
    End Function

    ''' <summary>
    ''' Form values for a save postback. txtDTExam uses the dd/MM/yyyy hh:mm:ss tt layout that
    ''' MLCDetails returns, and btSave carries the button's own text so the postback counts as its
    ''' click.
    ''' </summary>
    Private Function SaveFields(Optional place As String = "Market road") As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"cmbmlctype", "ASL"}, {"cmbDoctor", "D02"}, {"txtplace", place}, {"txtdescription", "Police"},
            {"txtDTExam", "05/03/2026 02:30:00 PM"}, {"btSave", "Save [Alt+S]"}}
    End Function

    <Fact>
    Public Sub ANewEntryShowsTheListsTheNextNumberTodayAndSaveOnlyWithTheAddRight()
        ' ADMIN in H01 holds the Add right for this form, so a new entry renders with its Save
        ' button.
        Dim site As SiteClient = SiteClient.SignedIn("ADMIN", "H01").Open(PagePath)
        Assert.Contains(">Mr.</option>", site.Html)
        Assert.Contains(">Dr. Anil Kumar</option>", site.Html)
        Assert.Contains(">Assault</option>", site.Html)
        ' The shown number must equal GetMLCNo at that moment, and any save in between would move
        ' it on.
        Assert.Equal(_registration.GetMLCNo(), site.ValueOf("txtMlcNo"))
        ' The registration date comes from the database server's date, so both sides are compared
        ' through GetDate and not the test machine's clock.
        Assert.Equal(New BillRefundBLL().GetDate(), site.ValueOf("txtRegDate"))
        Assert.True(site.Has("btSave"))

        ' H02 has no rights row, so the Save button is not rendered; Has looks for its id in the
        ' HTML.
        Assert.False(SiteClient.SignedIn("ADMIN", "H02").Open(PagePath).Has("btSave"))
    End Sub

    <Fact>
    Public Sub WithoutASessionThePageSendsToTheSignInPage()
        ' A fresh client has no session cookie, and redirects are not followed, so the 302 itself
        ' is inspected.
        Dim response As HttpResponseMessage = New SiteClient().Send(HttpMethod.Get, PagePath)
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        ' Location carries the return address URL-encoded; decoding it shows the page path, which
        ' CheckSession takes from RawUrl.
        Assert.StartsWith("/Login.aspx?ReturnUrl=", response.Headers.Location.OriginalString)
        Assert.Contains("MLCEntry.aspx", WebUtility.UrlDecode(response.Headers.Location.OriginalString))
    End Sub

    <Fact>
    Public Sub PatientSearchFillsTheRegisteredPatientsDetails()
        ' The leading space, lower case and hyphen check that the page turns " op-1001" into
        ' OP1001 before the lookup.
        Dim site As SiteClient = SiteClient.SignedIn("ADMIN", "H01").Open(PagePath).SearchPatient(" op-1001")
        Dim expected As New Dictionary(Of String, String) From {
            {"txtPatientID", "OP1001"}, {"txtFirstName", "RAJESH"}, {"cmbtitle", "1"}, {"cmbGender", "M"}, {"txtDOB", "12/04/1985"},
            {"txtRegDt", "15/01/2024"}, {"txtAddress1", "12 MG ROAD"}, {"txtAddress4", "KOCHI"}, {"txtRegion", "Ernakulam"},
            {"hidRegion", "R01"}, {"txtPin", "682017"}, {"txtMobile", "9847012345"}, {"txtEmail", "rajesh@example.com"},
            {"txtRelation", "Father"}, {"hidRelation", "FA"}, {"txtrelationname", "GOPAL MENON"}}
        ' Each assertion joins key and value, so a failure names the field that differs.
        For Each field In expected
            Assert.Equal(field.Key & "=" & field.Value, field.Key & "=" & site.ValueOf(field.Key))
        Next
        ' With a birth date present, the page emits a SetAge call with that date, and this test
        ' checks the call.
        Assert.Contains("SetAge('12/04/1985')", site.Html)

        site = SiteClient.SignedIn("ADMIN", "H01").Open(PagePath).SearchPatient("OP1002")
        ' A patient stored without a birth date shows an empty DOB, and the stored years, months
        ' and days fill the age fields instead.
        Assert.Equal({"LATHA", "", "42", "3", "10"}, {site.ValueOf("txtFirstName"), site.ValueOf("txtDOB"),
                      site.ValueOf("txtAgeYears"), site.ValueOf("txtAgeMonths"), site.ValueOf("txtAgeDays")})
    End Sub

    <Fact>
    Public Sub PatientSearchRefusesUnknownDeadBlockedAndBlankNumbers()
        ' One page serves every case: each refused search re-renders the form, and the next search
        ' posts from that HTML.
        Dim site As SiteClient = SiteClient.SignedIn("ADMIN", "H01").Open(PagePath)
        ' Spaces only and separators only both become empty after normalising, yet each gets its
        ' own warning.
        Dim cases As New Dictionary(Of String, String) From {
            {"OP9999", "No such patient."}, {"OP1003", "Already entered in death register. Cannot enter."},
            {"OP1004", "The patient is blocked."}, {"  ", "Enter Valid Patient ID"}, {"-/", "Enter Patient ID"}}
        For Each refused In cases
            site.SearchPatient(refused.Key)
            Assert.Contains(Warning(refused.Value), site.Html)
            ' A refused search must leave the name field empty rather than keep details from an
            ' earlier patient.
            Assert.Equal("", site.ValueOf("txtFirstName"))
        Next
    End Sub

    <Fact>
    Public Sub SavingStoresTheEntryWithTheUserAndHospitalAndClearsTheForm()
        Dim site As SiteClient = SiteClient.SignedIn("ADMIN", "H01").Open(PagePath).SearchPatient("OP1001")
        ' This is the number shown before any save; the later checks use it to find, or fail to
        ' find, the stored row.
        Dim number As String = site.ValueOf("txtMlcNo")

        ' The copied dictionary plus From adds txtPatientID; SaveFields has no such key, otherwise
        ' Add would throw. A blocked patient must be refused with nothing stored.
        site.PostBack(New Dictionary(Of String, String)(SaveFields()) From {{"txtPatientID", "OP1004"}})
        Assert.Contains(Warning("The patient is blocked."), site.Html)
        Assert.Null(StoredEntry(number))

        ' An empty place is refused even when the patient is valid.
        site.PostBack(New Dictionary(Of String, String)(SaveFields(place:="")) From {{"txtPatientID", "OP1001"}})
        Assert.Contains(Warning("Enter Place of Incident Occured"), site.Html)
        Assert.Null(StoredEntry(number))

        ' No patient is given here, because the field still holds OP1001 from the previous
        ' postback's HTML.
        site.PostBack(SaveFields())
        Assert.Contains("ShowError('Info','Data saved successfully')", site.Html)
        Dim stored As DataRow = StoredEntry(number)
        ' MH_CODE and US_CODE come from the session's hospital and user, not from the form.
        Assert.Equal({"OP1001", "ASL", "D02", "Market road", "Police", "H01", "ADMIN"},
                     {stored("PT_NO"), stored("ML_CODE"), stored("DO_CODE"), stored("MLC_PLACE"), stored("MLC_BROUGHT"), stored("MH_CODE"), stored("US_CODE")})
        ' The arrival posted as 02:30:00 PM is stored as 14:30.
        Assert.Equal(New DateTime(2026, 3, 5, 14, 30, 0), stored("MLD_ARRIVAL"))
        ' After a save the form is cleared, and the number moves on to the next free one.
        Assert.Equal("", site.ValueOf("txtPatientID"))
        Assert.Equal((CInt(number) + 1).ToString(), site.ValueOf("txtMlcNo"))
    End Sub

    <Fact>
    Public Sub AStoredEntryOpensForEditingWithTheEditRightAndSavesInPlace()
        ' Read before the save, so this is the number that the save just below takes; tests run
        ' one at a time, so nothing else can take it.
        Dim number As String = _registration.GetMLCNo()
        Dim site As SiteClient = SiteClient.SignedIn("ADMIN", "H01").Open(PagePath).SearchPatient("OP1002")
        site.PostBack(SaveFields())

        ' A fresh client opens the stored entry through the mlslno query value.
        site = SiteClient.SignedIn("ADMIN", "H01").Open(PagePath & "&mlslno=" & number)
        Assert.Equal({number, "OP1002", "LATHA", "ASL", "D02", "Market road", "Police", "05/03/2026 02:30:00 PM"},
                     {site.ValueOf("txtMlcNo"), site.ValueOf("txtPatientID"), site.ValueOf("txtFirstName"), site.ValueOf("cmbmlctype"),
                      site.ValueOf("cmbDoctor"), site.ValueOf("txtplace"), site.ValueOf("txtdescription"), site.ValueOf("txtDTExam")})
        Assert.True(site.Has("btSave"))

        ' Only the place and the button are given; every other value comes from the rendered form,
        ' so unchanged fields go back as loaded.
        site.PostBack(New Dictionary(Of String, String) From {{"txtplace", "Bus stand"}, {"btSave", "Save [Alt+S]"}})
        Assert.Contains("ShowError('Info','Data saved successfully')", site.Html)
        Assert.Equal("Bus stand", StoredEntry(number)("MLC_PLACE"))
        ' An edit must not use up a number, so the next free number is still one past the edited
        ' entry.
        Assert.Equal((CInt(number) + 1).ToString(), _registration.GetMLCNo())

        ' Searching a patient on the edit page and saving again must store a new entry under the
        ' next number and leave the edited one untouched.
        site.SearchPatient("OP1001").PostBack(SaveFields(place:="Harbour"))
        Assert.Equal("Bus stand", StoredEntry(number)("MLC_PLACE"))
        Assert.Equal("Harbour", StoredEntry((CInt(number) + 1).ToString())("MLC_PLACE"))

        ' Gives NURSE the Add right without Edit for this form in H01.
        SqlHelper.ExecuteNonQuery("INSERT IGNORE INTO user_rights (US_CODE, UR_MODULE, UR_FORM, HO_CODE, UR_ADD, UR_EDIT, UR_DELETE) VALUES (@user, 'OP', 'MLCENTRY', 'H01', 'Y', 'N', 'N')",
                                  New MySqlParameter("@user", "NURSE"))
        Assert.True(SiteClient.SignedIn("NURSE", "H01").Open(PagePath).Has("btSave"))
        ' With Add but no Edit, the Save button shows on a new entry and is missing on a stored
        ' one.
        Assert.False(SiteClient.SignedIn("NURSE", "H01").Open(PagePath & "&mlslno=" & number).Has("btSave"))
    End Sub

    <Fact>
    Public Sub EveryAddressThatTheHeadNamesIsServed()
        Dim site As SiteClient = SiteClient.SignedIn("ADMIN", "H01").Open(PagePath)
        ' Only the head section, up to its closing tag, is scanned.
        Dim head As String = site.Html.Substring(0, site.Html.IndexOf("</head>"))
        ' Collects every double-quoted href and src value in the head.
        Dim addresses = Text.RegularExpressions.Regex.Matches(head, "(?:href|src)=""([^""]+)""").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value).ToList()
        ' The head must name exactly eleven addresses, so adding or removing a link or script
        ' there means changing this count.
        Assert.Equal(11, addresses.Count)
        For Each address As String In addresses
            ' Each address is resolved against the page's own URL, so relative paths resolve from
            ' /OP/; the host is only a base and PathAndQuery drops it.
            Dim path As String = New Uri(New Uri("http://site" & PagePath), address).PathAndQuery
            Assert.Equal(path & " " & HttpStatusCode.OK.ToString(), path & " " & site.Send(HttpMethod.Get, path).StatusCode.ToString())
        Next
    End Sub

    <Fact>
    Public Sub IsEmailAcceptsAnAddressAndRefusesTextWithoutAt()
        ' The page object is created in a separate AppDomain for the reason given on
        ' PageInOwnDomain; copying SetupInformation gives that domain the same base directory and
        ' configuration file.
        Dim domain As AppDomain = AppDomain.CreateDomain("IsEmail", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim page = CType(domain.CreateInstanceAndUnwrap(GetType(PageInOwnDomain).Assembly.FullName, GetType(PageInOwnDomain).FullName), PageInOwnDomain)
            Assert.True(page.IsEmail("rajesh@example.com"))
            Assert.False(page.IsEmail("rajesh.example.com"))
        Finally
            ' Unloading in Finally frees the domain even when an assertion fails.
            AppDomain.Unload(domain)
        End Try
    End Sub
End Class

''' <summary>
''' Creates the page in an AppDomain of its own: on Mono, creating a Page hands the domain's
''' configuration to System.Web, which outside a web host no longer sees the tests' connection string.
''' </summary>
Public Class PageInOwnDomain
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Runs inside the separate domain; because the class derives from MarshalByRefObject, the call
    ''' is proxied and only the Boolean crosses back.
    ''' </summary>
    Public Function IsEmail(text As String) As Boolean
        Return New MLCEntry().IsEmail(text)
    End Function
End Class
