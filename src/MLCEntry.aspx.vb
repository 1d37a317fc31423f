Imports System
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.SqlDataLayer
Imports Cylaza.Mediware.CAS.Domain
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports System.IO
Imports System.Reflection

''' <summary>
''' Code-behind for a Web Forms page that records a new MLC entry against an existing patient or
''' edits one that has already been saved. On the first request, Page_Load binds the title, doctor
''' and MLC type lists, shows the next MLC number and the current date, and switches to edit mode
''' when the request carries an "mlslno" value. The patient search button and SavePage both run
''' ValidationForPt before touching patient data; LoadPatient then fills the demographic inputs and
''' locks them, because this page only reads patient details. The hidden field hidPrevSlno carries
''' the add/edit state across postbacks: SavePage sends "E" when it holds a serial and "A"
''' otherwise. EditDelRights reads the same field to decide whether the user may see the save
''' button.
''' </summary>
Public Class MLCEntry
    Inherits System.Web.UI.Page

    Protected WithEvents divPatientTitle As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    Protected WithEvents txtPatientID As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hfmhcode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfuserCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hfPatientID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidPrevSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnautodob As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtMlcNo As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents tdCheck As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents Label1 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtRegDt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hdnRegDt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents lblRegDate As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtRegDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hdnRenRegdate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents cmbtitle As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtFirstName As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hdnFirstName As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents cmbGender As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtDOB As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtAgeYears As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtAgeMonths As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtAgeDays As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents td1 As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents txtAddress1 As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hdnAddress1 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtAddress2 As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtAddress3 As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtAddress4 As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtEmail As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtMobile As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hdnMobileNoFormat As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtRegion As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidRegion As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtPin As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents trRegion As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents txtRelation As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidRelation As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtrelationname As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidRelationname As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtDTExam As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents cmbmlctype As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtplace As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtdescription As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents cmbDoctor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents btSave As Global.System.Web.UI.HtmlControls.HtmlInputSubmit
    Protected WithEvents btnRegClose As Global.System.Web.UI.HtmlControls.HtmlInputSubmit
    Protected WithEvents btSex As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btPatientSearch As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents UpdatePanel2 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Refreshed from Session("UserCode") on every load and copied into hfuserCode so client script
    ''' can read it.
    ''' </summary>
    Dim uscode As String
    Dim _HospSettingDto As New HospitalSettingsDto()
    ''' <summary>
    ''' Holds the sex code taken from the salutation row that matches the selected title; Page_Load
    ''' uses it to preset the gender list.
    ''' </summary>
    Dim sexvar As String
    ''' <summary>
    ''' Shared helper used for logging, date parsing and formatting, and for registering the success
    ''' message in SavePage.
    ''' </summary>
    Dim _genfun As New GenFunction
    Dim _appSetting As New AppSettings
    Private _SettingsBLL As New SettingsBLL
    ''' <summary>
    ''' Runs on every request, postbacks included. The list binding and the default values load only
    ''' on the first request; postbacks rely on view state to keep list items and input values.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Dim _objgen As New GenFunction
            Dim objRegBLL As New RegistrationBLL

            ' The session is checked before UserCode and HoCode are read, because the ToString
            ' call below would throw if the session had expired.
            _objgen.CheckSession()
            uscode = Session("UserCode").ToString()
            hfuserCode.Value = uscode

            hfmhcode.Value = Session("HoCode")


            ' This runs on postbacks too, so the gender list follows whatever title is selected at
            ' that moment. On the first request the title list is still unbound, so the filter
            ' passed is an empty string, the same value used below to fetch the full list.
            Dim objDtSalutation As New DataTable
            objDtSalutation = objRegBLL.GetSalutationForRegistration(cmbtitle.SelectedValue)
            If objDtSalutation.Rows.Count > 0 Then
                sexvar = objDtSalutation.Rows(0).Item("SAC_SEX").ToString()
                ' If the sex code is not one of the gender list's values, this assignment throws.
                ' The Catch below logs it, and the rest of the load is skipped.
                cmbGender.SelectedValue = sexvar
            End If

            Dim dtSalutation As New DataTable
            Dim dtDoctor As New DataTable
            Dim dtMlc As New DataTable


            If Not IsPostBack Then

                dtSalutation = objRegBLL.GetSalutationForRegistration("")
                cmbtitle.DataSource = dtSalutation
                cmbtitle.DataTextField = "SaAlias"
                cmbtitle.DataValueField = "SaCode"
                cmbtitle.DataBind()


                dtDoctor = objRegBLL.GetDoctors("")
                cmbDoctor.DataSource = dtDoctor
                cmbDoctor.DataTextField = "DocName"
                cmbDoctor.DataValueField = "DOCODE"
                cmbDoctor.DataBind()
                ' The "--Select--" entry has the value "0", which SavePage treats as nothing
                ' chosen.
                cmbDoctor.Items.Insert(0, New ListItem("--Select--", "0"))


                dtMlc = objRegBLL.GetMlcTy("")
                cmbmlctype.DataSource = dtMlc
                cmbmlctype.DataTextField = "MLC_DESC"
                cmbmlctype.DataValueField = "ML_CODE"
                cmbmlctype.DataBind()
                cmbmlctype.Items.Insert(0, New ListItem("--Select--", "0"))


                Dim dtmax As DateTime
                ' The registration date comes from the database layer as a string, not from the
                ' web server clock, and is parsed as dd/MM/yyyy into dtmax.
                Dim strDate As String = New BillRefundBLL().GetDate()
                _genfun.ConvertToDate(strDate, dtmax, "dd/MM/yyyy")

                ' The demographic inputs start locked; they are only ever filled by LoadPatient,
                ' never typed in.
                DisableFileds()
                txtRegDate.Value = _genfun.GetDateString(dtmax, "dd/MM/yyyy")

                Dim MlsNo As String
                ' The next MLC number is shown up front; in add mode SavePage sends this value as
                ' ML_SLNO.
                MlsNo = objRegBLL.GetMLCNo()
                txtMlcNo.Value = MlsNo

                ' The exam time defaults to the web server clock, in the same "dd/MM/yyyy hh:mm:ss
                ' tt" format that SavePage parses.
                txtDTExam.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture)
                Dim mlslno As String = Request("mlslno")
                ' When the parameter is absent, Request returns Nothing, which VB compares as
                ' equal to "", so the page stays in add mode.
                If mlslno <> "" Then
                    LoadMLC(Request("mlslno").ToString())
                End If

            End If

            ' This is called after LoadMLC, so hidPrevSlno already shows whether this is an edit,
            ' and it runs again on every postback.
            EditDelRights()

        Catch ex As Exception
            ' Exceptions are only logged, so the page still renders with whatever was bound before
            ' the failure.
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Sets btSave visibility from the user's rights for the "MLCENTRY" form, within the Module
    ''' request value and the session's HoCode. In edit mode (hidPrevSlno set) the Edit right
    ''' decides; otherwise the Add right decides. Both branches assign Visible, so the early hide
    ''' below is always overwritten.
    ''' </summary>
    Private Sub EditDelRights()
        If hidPrevSlno.Value <> "" Then

            btSave.Visible = False

        End If
        Dim cr As New UserRightsDto()
        Dim _userDAL As New UserProfileDAL()
        Dim [Module] As String = Request("Module")
        cr = _userDAL.GetUserRightsByUniqueid(Session("UserCode"), [Module], "MLCENTRY", Session("HoCode"))

        If hidPrevSlno.Value <> "" Then
            If cr.Edit Then
                btSave.Visible = True
            Else
                btSave.Visible = False
            End If

            If cr.Delete Then

            End If

        Else
            If cr.Add Then
                btSave.Visible = True
            Else
                btSave.Visible = False
            End If


        End If


    End Sub
    ''' <summary>
    ''' Loads a saved MLC record into the form and puts the page into edit mode. If no row comes
    ''' back, nothing changes and the page stays in add mode.
    ''' </summary>
    Private Sub LoadMLC(ByVal ML_SLNO As String)
        Dim objRegBLL As New RegistrationBLL()
        Dim dtMlc As New DataTable
        Try
            dtMlc = objRegBLL.MLCDetails(ML_SLNO)
            If dtMlc.Rows.Count > 0 Then
                ' Setting hidPrevSlno is what makes EditDelRights check the Edit right and makes
                ' SavePage send "E" with this serial.
                hidPrevSlno.Value = ML_SLNO
                txtMlcNo.Value = ML_SLNO
                txtPatientID.Value = dtMlc.Rows(0).Item("PT_NO").ToString
                ' SelectedValue throws when the stored code is not in the bound list. The Catch
                ' logs it, and the fields after this point stay unset.
                cmbmlctype.SelectedValue = dtMlc.Rows(0).Item("ML_CODE").ToString
                txtplace.Value = dtMlc.Rows(0).Item("MLC_PLACE").ToString
                txtdescription.Value = dtMlc.Rows(0).Item("MLC_BROUGHT").ToString
                ' The stored arrival value is shown using its default string conversion, not the
                ' explicit format Page_Load uses for a new entry.
                txtDTExam.Value = dtMlc.Rows(0).Item("MLD_ARRIVAL").ToString
                cmbDoctor.SelectedValue = dtMlc.Rows(0).Item("DO_CODE").ToString
                ' Patient details load only when the record has a patient number; the locking that
                ' follows repeats what LoadPatient does when it finds the patient.
                If txtPatientID.Value.Trim <> "" Then
                    LoadPatient()

                    txtAddress1.Disabled = True
                    txtAddress2.Disabled = True
                    txtAddress3.Disabled = True
                    txtAddress4.Disabled = True
                    txtRegion.Disabled = True
                    txtPin.Disabled = True
                    txtMobile.Disabled = True
                    txtrelationname.Disabled = True
                    txtRelation.Disabled = True
                    cmbGender.Enabled = False
                    cmbtitle.Enabled = False
                    txtFirstName.Disabled = True
                    txtAgeDays.Disabled = True
                    txtAgeMonths.Disabled = True
                    txtAgeYears.Disabled = True
                    txtDOB.Disabled = True
                    txtEmail.Disabled = True


                End If

            End If
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Runs three checks in a fixed order: the patient number exists, the patient is not in the
    ''' death register, and the patient is not blocked. Each failure shows a warning, re-enables the
    ''' ID input so it can be corrected, and returns False. Any exception is logged and also returns
    ''' False, so both callers stop.
    ''' </summary>
    Private Function ValidationForPt() As Boolean
        Try
            Dim objRegBLL As New RegistrationBLL
            Dim strOpno As String = objRegBLL.CheckValidOpNumber(txtPatientID.Value)
            ' The existence check returns a string; "False" or "0" means no matching patient.
            If strOpno = "False" Or strOpno = "0" Then
                RunScript("ShowError('Warning','No such patient.');", True)
                txtPatientID.Focus()
                txtPatientID.Disabled = False
                Return False
            End If


            Dim strdead As String
            strdead = ""
            strdead = objRegBLL.CheckDeathOfPatient(txtPatientID.Value, 0)

            ' Any result other than "0" means a death register entry was found.
            If strdead <> "0" Then
                RunScript("ShowError('Warning','Already entered in death register. Cannot enter.');", True)
                txtPatientID.Disabled = False
                Return False
            End If
            Dim _dt_block As New DataTable

            Dim ptmsg As String = ""
            Dim blockstatus As String = ""
            _dt_block = objRegBLL.CheckBlockPatient(txtPatientID.Value)
            If _dt_block.Rows.Count > 0 Then

                ptmsg = _dt_block.Rows(0).Item("PtMsg").ToString
                blockstatus = _dt_block.Rows(0).Item("PTC_STOP").ToString
                ' Only the flag value "Y" blocks; a row with any other PTC_STOP value lets the
                ' patient through.
                If blockstatus = "Y" Then
                    RunScript("ShowError('Warning','The patient is blocked.');", True)
                    txtPatientID.Disabled = False
                    Return False
                End If

            End If

            Return True

        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Registers a client script for this response. When addScriptTag is True, the code is wrapped
    ''' in a jQuery document-ready call so it runs after the page's DOM is built. The final True
    ''' tells ScriptManager to add the script tags itself.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then Script = "$(document).ready(function() {   " & Script & "});"
        ' ScriptManager registers a block only once per type and key, so the key joins the time to
        ' the second with Rnd(1500). This keeps several messages in one response from being
        ' dropped as duplicates.
        System.Web.UI.ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    ''' <summary>
    ''' Fills the demographic inputs from the patient row for txtPatientID and then locks them. If
    ''' the ID is empty or no row is found, nothing changes. The result is True on every path,
    ''' including after a logged exception.
    ''' </summary>
    Private Function LoadPatient(Optional ByVal mode As String = "") As Boolean
        Dim objPtBLL As New PatientBLL()
        Dim objRegBLL As New RegistrationBLL()
        Dim dtpatient As New DataTable
        Dim _genfun As New GenFunction
        Dim ResultstrHospital As New HospitalSettingsDto
        Dim objHospital As New SettingsBLL()


        Try
            ResultstrHospital = objHospital.GetHospitalSettings()
            If txtPatientID.Value <> "" Then
                ' hfPatientID receives the converted patient number, while the lookup below uses
                ' the value exactly as it stands in the input.
                hfPatientID.Value = objPtBLL.PatientNumberConvert(txtPatientID.Value)

                dtpatient = objRegBLL.GetPatientById(txtPatientID.Value, "", "", "", "", "")

            End If
            If dtpatient.Rows.Count > 0 Then

                ' When FIRSTNAME is empty the full PTC_PTNAME is shown instead; the title
                ' attribute repeats the text as a tooltip.
                If dtpatient.Rows(0).Item("FIRSTNAME").ToString = "" Then
                    txtFirstName.Value = dtpatient.Rows(0).Item("PTC_PTNAME").ToString
                    txtFirstName.Attributes.Add("title", dtpatient.Rows(0).Item("PTC_PTNAME").ToString)
                Else
                    txtFirstName.Value = dtpatient.Rows(0).Item("FIRSTNAME").ToString
                    txtFirstName.Attributes.Add("title", dtpatient.Rows(0).Item("FIRSTNAME").ToString)
                End If

                ' With no date of birth, the stored year, month and day ages are shown, with "00"
                ' for any null part. With a date of birth, the client-side SetAge fills the age
                ' fields in the browser from the formatted date.
                If IsDBNull(dtpatient.Rows(0).Item("PTD_DOB")) Then
                    txtAgeYears.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("PTN_YEARAGE")), "00", dtpatient.Rows(0).Item("PTN_YEARAGE"))
                    txtAgeMonths.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("PTN_MONTHAGE")), "00", dtpatient.Rows(0).Item("PTN_MONTHAGE"))
                    txtAgeDays.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("PTN_DAYAGE")), "00", dtpatient.Rows(0).Item("PTN_DAYAGE"))
                Else
                    txtDOB.Value = _genfun.GetDateString(CDate(dtpatient.Rows(0).Item("PTD_DOB")), "dd/MM/yyyy")
                    RunScript("SetAge('" & txtDOB.Value.Trim & "');", True)
                End If
                ' CDate throws on a null or unparsable PTD_DATE. The Catch then leaves the address
                ' and later fields unfilled.
                txtRegDt.Value = _genfun.GetDateString(CDate(dtpatient.Rows(0).Item("PTD_DATE").ToString), "dd/MM/yyyy")


                txtAddress1.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("PTC_LOADD1")), "", dtpatient.Rows(0).Item("PTC_LOADD1"))
                txtAddress1.Attributes.Add("title", IIf(IsDBNull(dtpatient.Rows(0).Item("PTC_LOADD1")), "", dtpatient.Rows(0).Item("PTC_LOADD1")))
                txtAddress2.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("PTC_LOADD2")), "", dtpatient.Rows(0).Item("PTC_LOADD2"))
                txtAddress2.Attributes.Add("title", IIf(IsDBNull(dtpatient.Rows(0).Item("PTC_LOADD2")), "", dtpatient.Rows(0).Item("PTC_LOADD2")))
                txtAddress3.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("PTC_LOADD3")), "", dtpatient.Rows(0).Item("PTC_LOADD3"))
                txtAddress3.Attributes.Add("title", IIf(IsDBNull(dtpatient.Rows(0).Item("PTC_LOADD3")), "", dtpatient.Rows(0).Item("PTC_LOADD3")))
                txtAddress4.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("PTC_LOADD4")), "", dtpatient.Rows(0).Item("PTC_LOADD4"))
                txtAddress4.Attributes.Add("title", IIf(IsDBNull(dtpatient.Rows(0).Item("PTC_LOADD4")), "", dtpatient.Rows(0).Item("PTC_LOADD4")))
                txtRegion.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("REGION")), "", dtpatient.Rows(0).Item("REGION"))
                hidRegion.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("REGIONCODE")), "", dtpatient.Rows(0).Item("REGIONCODE"))
                txtPin.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("PTC_LOPIN")), "", dtpatient.Rows(0).Item("PTC_LOPIN"))
                txtMobile.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("PTC_MOBILE")), "", dtpatient.Rows(0).Item("PTC_MOBILE"))

                txtrelationname.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("NextOfKin")), "", dtpatient.Rows(0).Item("NextOfKin"))
                hidRelationname.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("NextOfKin")), "", dtpatient.Rows(0).Item("NextOfKin"))
                txtRelation.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("KINRELATION")), "", dtpatient.Rows(0).Item("KINRELATION"))
                hidRelation.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("RELATIONCODE")), "", dtpatient.Rows(0).Item("RELATIONCODE"))

                ' A null salutation or sex leaves the current list selection as it is.
                If IsDBNull(dtpatient.Rows(0).Item("SalutationCode")) Then
                Else
                    cmbtitle.SelectedValue = dtpatient.Rows(0).Item("SalutationCode")
                End If

                If IsDBNull(dtpatient.Rows(0).Item("PTC_SEX")) Then
                Else
                    cmbGender.SelectedValue = dtpatient.Rows(0).Item("PTC_SEX")
                End If

                If dtpatient.Rows(0).Item("PTC_EMAIL").ToString <> "" Then
                    txtEmail.Value = IIf(IsDBNull(dtpatient.Rows(0).Item("PTC_EMAIL").ToString), "", dtpatient.Rows(0).Item("PTC_EMAIL").ToString)
                Else
                    txtEmail.Value = ""
                End If


                ' The inputs are locked after filling so patient master data cannot be edited from
                ' this page.
                txtAddress1.Disabled = True
                txtAddress2.Disabled = True
                txtAddress3.Disabled = True
                txtAddress4.Disabled = True
                txtRegion.Disabled = True
                txtPin.Disabled = True
                txtMobile.Disabled = True
                txtrelationname.Disabled = True
                txtRelation.Disabled = True
                cmbGender.Enabled = False
                cmbtitle.Enabled = False
                txtFirstName.Disabled = True
                txtAgeDays.Disabled = True
                txtAgeMonths.Disabled = True
                txtAgeYears.Disabled = True
                txtDOB.Disabled = True
                txtEmail.Disabled = True
            End If
        Catch ex As Exception
            Me._genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
        Return True
    End Function
    ''' <summary>
    ''' Locks the demographic inputs. Page_Load calls it on the first request and SavePage calls it
    ''' after a successful save, so those inputs stay read-only until LoadPatient fills them.
    ''' </summary>
    Private Sub DisableFileds()
        txtAddress1.Disabled = True
        txtAddress2.Disabled = True
        txtAddress3.Disabled = True
        txtAddress4.Disabled = True
        txtRegion.Disabled = True
        txtPin.Disabled = True
        txtMobile.Disabled = True

        txtRelation.Disabled = True

        cmbGender.Enabled = False
        cmbtitle.Enabled = False
        txtFirstName.Disabled = True
        txtAgeDays.Disabled = True
        txtAgeMonths.Disabled = True
        txtAgeYears.Disabled = True
        txtDOB.Disabled = True
        txtEmail.Disabled = True
    End Sub
    ''' <summary>
    ''' Resets the form after a save: it clears the patient and MLC inputs and list selections,
    ''' re-enables the demographic inputs, and sets the registration date again from the database
    ''' date. SavePage then calls DisableFileds and fills a new exam time, so the re-enabling here
    ''' does not last.
    ''' </summary>
    Private Sub CleanLabels()
        txtAddress1.Value = String.Empty
        txtAddress2.Value = String.Empty
        txtAddress3.Value = String.Empty
        txtAddress4.Value = String.Empty
        txtRegion.Value = String.Empty
        txtPin.Value = String.Empty
        txtMobile.Value = String.Empty
        txtrelationname.Value = String.Empty
        txtEmail.Value = String.Empty
        txtRelation.Value = String.Empty
        cmbGender.ClearSelection()
        cmbtitle.ClearSelection()
        txtFirstName.Value = String.Empty

        txtAgeDays.Value = String.Empty
        txtAgeMonths.Value = String.Empty
        txtAgeYears.Value = String.Empty
        txtDOB.Value = String.Empty

        txtAddress1.Disabled = False
        txtAddress2.Disabled = False
        txtAddress3.Disabled = False
        txtAddress4.Disabled = False

        txtRegion.Disabled = False
        txtPin.Disabled = False
        txtMobile.Disabled = False
        txtrelationname.Disabled = False

        txtRelation.Disabled = False

        cmbGender.Enabled = True
        cmbtitle.Enabled = True
        txtFirstName.Disabled = False
        txtAgeDays.Disabled = False
        txtAgeMonths.Disabled = False
        txtAgeYears.Disabled = False
        txtDOB.Disabled = False

        txtdescription.Value = String.Empty
        txtplace.Value = String.Empty

        hidRegion.Value = String.Empty

        hidRelation.Value = String.Empty
        txtPatientID.Value = String.Empty

        cmbmlctype.ClearSelection()
        cmbDoctor.ClearSelection()

        Dim dtmax As DateTime
        Dim strDate As String = New BillRefundBLL().GetDate()
        _genfun.ConvertToDate(strDate, dtmax, "dd/MM/yyyy")
        txtRegDate.Value = dtmax.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        txtDTExam.Value = Nothing
    End Sub
    ''' <summary>
    ''' Returns True only when the whole string matches the pattern. The character classes are
    ''' lowercase and no case-insensitive option is set. The Static local builds the Regex once per
    ''' page instance.
    ''' </summary>
    Public Function IsEmail(ByVal email As String) As Boolean
        Static emailExpression As Regex = New Regex("^[_a-z0-9-]+(.[a-z0-9-]+)@[a-z0-9-]+(.[a-z0-9-]+)*(.[a-z]{2,4})$")
        Return emailExpression.IsMatch(email)

    End Function
    ''' <summary>
    ''' Validates the form, builds an MLCEntryDto and saves it, then resets the page for the next
    ''' entry. Each validation failure shows a warning and returns False before anything is saved. A
    ''' False acknowledgement from the data layer returns False without a message.
    ''' </summary>
    Private Function SavePage() As Boolean
        Dim objMLC As New MLCEntryDto()
        Dim objRegBLL As RegistrationBLL = New RegistrationBLL()
        Dim ack As Boolean = False
        Dim Type As String = "A"
        Try
            ' The checks run in order: patient ID, patient validity, MLC type, doctor, place,
            ' brought-by name, then arrival time. The first failure stops the save, so only one
            ' warning appears at a time.
            If txtPatientID.Value.Trim = "" Then
                RunScript("ShowError('Warning','Patient Id cannot be blank');", False)
                txtPatientID.Disabled = False
                txtPatientID.Focus()
                Return False
            Else
                If (ValidationForPt() = False) Then Return False
                objMLC.PtNo = txtPatientID.Value
            End If


            ' "0" is the value of the "--Select--" entry inserted in Page_Load.
            If cmbmlctype.SelectedValue = "0" Then
                RunScript("ShowError('Warning','Enter MLC Type');", False)
                cmbmlctype.Focus()
                Return False
            End If

            If cmbDoctor.SelectedValue = "0" Then
                RunScript("ShowError('Warning','Enter Responsible Doctor');", False)
                cmbDoctor.Focus()
                Return False
            End If

            ' These tests compare against an empty string without trimming, so text made only of
            ' spaces passes.
            If txtplace.Value = "" Then
                RunScript("ShowError('Warning','Enter Place of Incident Occured');", False)
                txtplace.Focus()
                Return False
            End If

            If txtdescription.Value = "" Then
                RunScript("ShowError('Warning','Enter Name of the person brought the patient');", False)
                txtdescription.Focus()
                Return False
            End If

            If txtDTExam.Value = "" Then
                RunScript("ShowError('Warning','Enter Arrival date');", False)
                txtDTExam.Focus()
                Return False
            End If



            objMLC.ML_CODE = cmbmlctype.SelectedValue

            objMLC.DO_CODE = cmbDoctor.SelectedValue

            ' Single quotes are removed from the free-text fields before saving.
            objMLC.MLC_PLACE = txtplace.Value.Replace("'", "")

            objMLC.MLC_BROUGHT = txtdescription.Value.Replace("'", "")
            ' The arrival text must be in "dd/MM/yyyy hh:mm:ss tt", the same format the default
            ' exam time uses.
            _genfun.ConvertToDate(txtDTExam.Value, objMLC.MLD_ARRIVAL, "dd/MM/yyyy hh:mm:ss tt")



            ' A non-empty hidPrevSlno means a record loaded by LoadMLC is being edited ("E" with
            ' its serial). Otherwise this is a new record ("A") using the number shown in
            ' txtMlcNo.
            If hidPrevSlno.Value <> "" Then
                objMLC.ML_SLNO = hidPrevSlno.Value.Trim
                Type = "E"
            Else
                objMLC.ML_SLNO = txtMlcNo.Value.Trim
                Type = "A"
            End If

            ' The record is stamped with the session's HoCode and UserCode, not the hidden field
            ' copies sent from the browser.
            objMLC.mhcode = Session("HoCode").ToString()
            objMLC.US_CODE = Session("UserCode").ToString()
            ack = objRegBLL.SaveMlcEntry(objMLC, Type)

            If ack = True Then
                ' After a save, the form is cleared, a fresh MLC number is fetched, and
                ' hidPrevSlno is emptied, so the next save is an add. The demographic inputs are
                ' locked again and the exam time is reset to now.
                _genfun.RunScript(Me, "ShowError('Info','Data saved successfully')", True)
                CleanLabels()
                Dim MlsNo As String
                MlsNo = objRegBLL.GetMLCNo()
                txtMlcNo.Value = MlsNo
                hidPrevSlno.Value = String.Empty
                DisableFileds()
                txtDTExam.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture)
            Else
                Return False
            End If

        Catch ex As Exception
            ' A new GenFunction is used for logging here instead of the shared _genfun field.
            Dim objLogGen = New GenFunction()
            objLogGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' The Boolean result is ignored; the user gets feedback only through the scripts SavePage
    ''' registers. Page_Load, including EditDelRights, has already run for this postback when this
    ''' handler fires.
    ''' </summary>
    Protected Sub btSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.ServerClick
        SavePage()
    End Sub

    ''' <summary>
    ''' Converts the typed patient number in place, validates it, and then loads the patient's
    ''' details. An input that is empty, or that converts to an empty string, only produces a
    ''' warning.
    ''' </summary>
    Protected Sub btPatientSearch_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPatientSearch.ServerClick
        Try

            If txtPatientID.Value.Trim.Length > 0 Then
                Dim _patientBLL As New PatientBLL
                ' The converted number is written back into the input, so the validation and
                ' lookup that follow use the normalised form.
                txtPatientID.Value = _patientBLL.PatientNumberConvert(txtPatientID.Value)

                If txtPatientID.Value <> "" Then
                    ' If validation fails, it has already shown its warning, so the handler simply
                    ' exits without loading any details.
                    If (ValidationForPt() = False) Then Exit Sub
                    LoadPatient()
                Else
                    RunScript("ShowError('Warning','Enter Patient ID');", True)
                    txtPatientID.Focus()
                    txtPatientID.Disabled = False
                    Exit Sub
                End If
            Else
                txtPatientID.Focus()
                RunScript("ShowError('Warning','Enter Valid Patient ID');", True)
                Exit Sub
            End If
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
