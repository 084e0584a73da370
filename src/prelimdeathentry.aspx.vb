Imports System.Data
Imports System.Web
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class NS_PrelimDeathEntry
    Inherits System.Web.UI.Page
    Private _genFun As New GenFunction
    ''' <summary>
    ''' Every request first checks the session. Patient header and stored death record load only on
    ''' the first GET, so postbacks keep the user's edits. The date picker script is registered on
    ''' every request, postbacks included.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objGenFun As New GenFunction
        objGenFun.CheckSession()

        ' LoadDeathDetails runs after LoadPatientInfo so that a stored declaring doctor replaces
        ' the admitting doctor that LoadPatientInfo puts in txtDeclaredby and hidDocCode.
        If IsPostBack = False Then
            Call LoadPatientInfo()
            Call LoadDeathDetails()

        End If
        _genFun.RunScript(Me, "DrawDatePicker();", False)
    End Sub

    ''' <summary>
    ''' Fills the patient header from the query-string keys Pt_No, IpNo and AdmitDate plus two BLL
    ''' lookups. A missing key makes Request return Nothing, so .Length throws. An empty table fails
    ''' at Rows(0). Either way the exception is logged and the remaining header fields stay blank.
    ''' </summary>
    Private Sub LoadPatientInfo()

        Dim strAge As String = ""
        Dim DoctorCode As String

        Dim objPatient As New PatientBLL
        Dim objInPatient As New InPatientBLL
        Dim dtPatientDetails As New DataTable
        Dim dtBedDetails As New DataTable

        Dim PtNo As String = Request("Pt_No")
        Dim IPNO As String = Request("IpNo")
        Dim AdmitDate As String = Request("AdmitDate")
        DoctorCode = Request("DoCode")


        Try
            If PtNo.Length > 0 Then
                dtPatientDetails = objPatient.GetPatientById(PtNo, "IP", "", "", "")
                Div_Patient_ID.InnerText = PtNo
                ' Doubled periods in the stored name are collapsed before proper-casing, so
                ' "ABC..D" becomes "Abc.D".
                Dim strPatientName As String = StrConv(dtPatientDetails.Rows(0)("PTC_PTNAME").ToString().Replace("..", "."), VbStrConv.ProperCase)

                Div_Admission_Date.InnerText = AdmitDate
                Div_IP_Number.InnerText = IPNO

                ' The age text is gender and a slash, then each year, month and day part that is
                ' non-null and above zero. For example, gender M, 34 years, 0 months and 5 days
                ' gives "M/34Y 5D".
                strAge = dtPatientDetails.Rows(0)("Gender") + "/"
                If ((Not IsDBNull(dtPatientDetails.Rows(0)("PTN_YEARAGE"))) AndAlso (dtPatientDetails.Rows(0)("PTN_YEARAGE") > 0)) Then
                    If strAge <> "" Then
                        strAge = strAge + ""
                    End If
                    strAge = strAge & dtPatientDetails.Rows(0)("PTN_YEARAGE") & "Y "
                End If
                If ((Not IsDBNull(dtPatientDetails.Rows(0)("PTN_MONTHAGE"))) AndAlso (dtPatientDetails.Rows(0)("PTN_MONTHAGE") > 0)) Then

                    If strAge <> "" Then

                        strAge = strAge + ""

                    End If

                    strAge = strAge & dtPatientDetails.Rows(0)("PTN_MONTHAGE") & "M "

                End If

                If ((Not IsDBNull(dtPatientDetails.Rows(0)("PTN_DAYAGE"))) AndAlso (dtPatientDetails.Rows(0)("PTN_DAYAGE") > 0)) Then

                    If strAge <> "" Then

                        strAge = strAge + ""

                    End If

                    strAge = strAge & dtPatientDetails.Rows(0)("PTN_DAYAGE") & "D"

                End If

                ' InnerHtml is used so the non-breaking spaces and the span around the age render
                ' as markup rather than literal text.
                Div_Patient_Name.InnerHtml = strPatientName + "&nbsp;,&nbsp;  " + "<span>" + strAge + "</span>"
            End If
            If (IPNO.Length > 0) Then
                ' Bed details are keyed by IpNo and the CallFrom query value. The admission date
                ' from this row replaces the query-string AdmitDate set above. It is written in
                ' the same "dd/MM/yyyy hh:mm:ss tt" format that SaveDetail parses back from
                ' Div_Admission_Date.
                dtBedDetails = objInPatient.GetPatientBedInfoById(IPNO, Request("CallFrom"))

                Div_Admission_Date.InnerText = _genFun.GetDateString(dtBedDetails.Rows(0)("Admission_Date"), "dd/MM/yyyy hh:mm:ss tt")
                Dim strDoctorName As String
                strDoctorName = dtBedDetails.Rows(0)("Doctor_Name")

                Div_Doctor_Name.InnerText = "Dr. " + strDoctorName
                ' The admitting doctor becomes the default declared-by name and code until a
                ' stored death record supplies its own.
                txtDeclaredby.Value = strDoctorName
                hidDocCode.Value = dtBedDetails.Rows(0)("Doctor_Code")
                Div_Nursing_Station.InnerText = dtBedDetails.Rows(0)("Nursing_Station")

                Div_Bed_Number.InnerText = dtBedDetails.Rows(0)("Bed_Number")

                Div_Room_Type.InnerText = dtBedDetails.Rows(0)("Room_Type")
                ' The room description may be null in the bed row, in which case the room is shown
                ' blank.
                If (Not IsDBNull(dtBedDetails.Rows(0)("RMC_DESC"))) Then
                    Div_Room.InnerText = dtBedDetails.Rows(0)("RMC_DESC")
                Else
                    Div_Room.InnerText = ""
                End If

            End If
        Catch Exp As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + Exp.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, Exp, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Reads the stored preliminary death record for the request's patient and IP number. When a
    ''' row exists, it fills the form and marks the page as an edit. With no row, hidPageMode is
    ''' left untouched. It runs on the first load and again after each successful save.
    ''' </summary>
    Public Sub LoadDeathDetails()
        Try

            Dim objNSPrelimDeathentry As New NSPrelimDeathEntryBLL
            Dim dt_prelimDet As DataTable

            dt_prelimDet = objNSPrelimDeathentry.GetPrelimDeathDetails(Request("Pt_No"), Request("IpNo"))
            If Not dt_prelimDet Is Nothing Then
                If dt_prelimDet.Rows.Count > 0 Then
                    If Not IsDBNull(dt_prelimDet.Rows(0)("PDN_SLNO")) Then
                        hidDRSLNO.Value = dt_prelimDet.Rows(0)("PDN_SLNO")
                    End If
                    If Not IsDBNull(dt_prelimDet.Rows(0)("PDD_DEATHDATE")) Then
                        txtDate.Value = _genFun.GetDateString(dt_prelimDet.Rows(0)("PDD_DEATHDATE"), "dd/MM/yyyy hh:mm:ss tt")
                    End If
                    If Not IsDBNull(dt_prelimDet.Rows(0)("docName")) Then
                        txtDeclaredby.Value = dt_prelimDet.Rows(0)("docName")
                        hidDocCode.Value = dt_prelimDet.Rows(0)("PDC_DECLAREDDOCODE")
                    End If
                    ' Edit mode is set whenever a row exists, whichever of its columns are null.
                    hidPageMode.Value = "E"
                    ' A null death-care flag unchecks the box and skips loading the stored
                    ' death-care user and date. Otherwise only "Y" checks it.
                    If (IsDBNull(dt_prelimDet.Rows(0)("PDC_DEATHCARE"))) Then
                        chkPrelimDeathEntry.Checked = False
                    Else
                        If dt_prelimDet.Rows(0)("PDC_DEATHCARE") = "Y" Then
                            chkPrelimDeathEntry.Checked = True
                        Else
                            chkPrelimDeathEntry.Checked = False
                        End If
                        If Not IsDBNull(dt_prelimDet.Rows(0)("PDC_DEATCHCAREUSCODE")) Then
                            hfdeathcareUser.Value = dt_prelimDet.Rows(0)("PDC_DEATCHCAREUSCODE")
                        End If
                        If Not IsDBNull(dt_prelimDet.Rows(0)("PDD_DEATHCAREDATE")) Then
                            hfDeathCareDate.Value = dt_prelimDet.Rows(0)("PDD_DEATHCAREDATE")
                        End If

                    End If
                End If
            End If
        Catch Exp As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + Exp.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, Exp, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Validates in a fixed order: death date entered, not after now, not before admission, then
    ''' declaring doctor. Each failure shows a warning, restores the time picker, focuses the field
    ''' and exits before anything is saved.
    ''' </summary>
    Public Sub SaveDetail()


        Dim objNSPrelimDeathentry As New NSPrelimDeathEntryBLL
        Dim objNSPrelimDeathdto As New NSPrelimDeathEntryDto
        Dim AdmitDateTime As DateTime
        Dim SystemDateTime As DateTime
        If txtDate.Value <> "" Then
            ' ConvertToDate writes the parsed value into DEATHDATE through its second argument.
            _genFun.ConvertToDate(txtDate.Value, objNSPrelimDeathdto.DEATHDATE, "dd/MM/yyyy hh:mm:ss tt")
            'DEATH DATE SHOULD LESSER THAN CURRENT DATE 

            _genFun.ConvertToDate(Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt"), SystemDateTime, "dd/MM/yyyy hh:mm:ss tt")
            ' The current time is round-tripped through the same format, so both sides compare at
            ' whole seconds. A death time of 10:15:30 PM entered when the clock reads 10:15:30.7
            ' PM passes, because an equal value is not rejected.
            If objNSPrelimDeathdto.DEATHDATE > SystemDateTime Then
                Me.RunScript("ShowError('Warning','Date&Time must be less than current Date&Time')")
                _genFun.RunScript(Me, "SetTimePicker();", True)
                _genFun.RunScript(Me, "$('#txtDate').focus();", True)
                Exit Sub
            End If
            'DEATH DATE SHOULD GREATER THAN PATIENT ADMITTED DATE

            _genFun.ConvertToDate(Div_Admission_Date.InnerText, AdmitDateTime, "dd/MM/yyyy hh:mm:ss tt")
            ' Admission time is parsed from the header text written by LoadPatientInfo. A death
            ' time exactly equal to admission passes.
            If AdmitDateTime > objNSPrelimDeathdto.DEATHDATE Then
                Me.RunScript("ShowError('Warning','Date&Time must be greater than admit Date&Time')")
                _genFun.RunScript(Me, "SetTimePicker();", True)
                _genFun.RunScript(Me, "$('#txtDate').focus();", True)
                Exit Sub
            End If

        Else
            Me.RunScript("ShowError('Warning','Please Enter Date & Time of Death')")
            _genFun.RunScript(Me, "SetTimePicker();", True)
            _genFun.RunScript(Me, "$('#txtDate').focus();", True)
            Exit Sub
        End If
        ' Only the visible name is checked for emptiness. The code that is saved comes from
        ' hidDocCode, which the loaders fill alongside the name.
        If txtDeclaredby.Value <> "" Then
            objNSPrelimDeathdto.DECLAREDDOCODE = hidDocCode.Value
        Else
            _genFun.RunScript(Me, "ShowError('Warning','Please Select Doctor');", True)
            _genFun.RunScript(Me, "SetTimePicker();", True)
            _genFun.RunScript(Me, "$('#txtDeclaredby').focus();", True)
            Exit Sub
        End If
        ' A serial number exists only for a stored record. A new entry leaves PDN_SLNO unset.
        If hidDRSLNO.Value <> "" Then
            objNSPrelimDeathdto.PDN_SLNO = hidDRSLNO.Value
        End If

        ' Request lookups ignore case, so "PT_NO" reads the same value as "Pt_No" elsewhere on the
        ' page.
        If Request("PT_NO") <> "" Then
            objNSPrelimDeathdto.PT_NO = Request("PT_NO").Trim()
        End If
        If Request("IpNo") <> "" Then
            objNSPrelimDeathdto.IP_NO = Request("IpNo").Trim()
        End If
        ' Outlet, user and hospital codes come from session values that CheckSession validated on
        ' load.
        objNSPrelimDeathdto.OU_CODE = DirectCast(Session("OutletCode"), String)
        objNSPrelimDeathdto.US_CODE = DirectCast(Session("UserCode"), String)
        objNSPrelimDeathdto.MultiHospitalCode = DirectCast(Session("HoCode"), String)
        ' For a new record, a checked box stamps the current user and the death date as the
        ' death-care user and date. In edit mode, the stored row is re-read so the originally
        ' recorded user is kept, falling back to the current user only when none is stored. In
        ' both modes an unchecked box clears the death-care user and date.
        If hidPageMode.Value <> "E" Then
            If chkPrelimDeathEntry.Checked = True Then
                objNSPrelimDeathdto.PDC_DEATHCARE = "Y"
                objNSPrelimDeathdto.PDC_DEATHCAREUSCODE = objNSPrelimDeathdto.US_CODE
                objNSPrelimDeathdto.PDC_DEATHCAREDATE = objNSPrelimDeathdto.DEATHDATE
            Else
                objNSPrelimDeathdto.PDC_DEATHCAREDATE = Nothing
                objNSPrelimDeathdto.PDC_DEATHCAREUSCODE = ""
            End If
        Else
            If chkPrelimDeathEntry.Checked = True Then
                objNSPrelimDeathdto.PDC_DEATHCARE = "Y"
                Dim strDeathCareUser As String = ""
                Dim dtStoredDeath As DataTable = objNSPrelimDeathentry.GetPrelimDeathDetails(Request("Pt_No"), Request("IpNo"))
                If Not dtStoredDeath Is Nothing AndAlso dtStoredDeath.Rows.Count > 0 Then
                    ' The stored user is taken only when both the flag and user columns are
                    ' non-null. A stored flag of "N" with user "U01" still yields "U01".
                    If Not IsDBNull(dtStoredDeath.Rows(0)("PDC_DEATHCARE")) AndAlso Not IsDBNull(dtStoredDeath.Rows(0)("PDC_DEATCHCAREUSCODE")) Then
                        strDeathCareUser = dtStoredDeath.Rows(0)("PDC_DEATCHCAREUSCODE").ToString()
                    End If
                End If
                If strDeathCareUser = "" Then
                    objNSPrelimDeathdto.PDC_DEATHCAREUSCODE = objNSPrelimDeathdto.US_CODE
                Else
                    objNSPrelimDeathdto.PDC_DEATHCAREUSCODE = strDeathCareUser
                End If
                objNSPrelimDeathdto.PDC_DEATHCAREDATE = objNSPrelimDeathdto.DEATHDATE
            Else
                objNSPrelimDeathdto.PDC_DEATHCAREDATE = Nothing
                objNSPrelimDeathdto.PDC_DEATHCAREUSCODE = ""
            End If
        End If

        ' The page mode is passed alongside the DTO. After a successful save, reloading refreshes
        ' hidDRSLNO and sets mode "E" once the record is found, so the next save on this page
        ' carries the serial number.
        Dim SavePrelimdeath As Boolean = objNSPrelimDeathentry.SavePrelimDeath(objNSPrelimDeathdto, hidPageMode.Value)
        If SavePrelimdeath = True Then
            Me.RunScript("ShowError('Info','Data Saved Successfully ')")
            Call LoadDeathDetails()

        Else
            _genFun.RunScript(Me, "ShowError('Warning','Unable to Save Preliminary Death Entry.');", False)
        End If
        _genFun.RunScript(Me, "SetTimePicker();", True)
    End Sub

    ''' <summary>
    ''' Resets the entry fields and sets the mode to "N". The death-care checkbox and its hidden
    ''' user and date fields are not touched.
    ''' </summary>
    Public Sub ClearControls()
        txtDate.Value = String.Empty
        txtDeclaredby.Value = String.Empty
        hidDocCode.Value = String.Empty
        hidDRSLNO.Value = String.Empty
        hidPageMode.Value = "N"

    End Sub

    Protected Sub btSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.Click
        Call SaveDetail()

    End Sub
    ''' <summary>
    ''' The key combines the timestamp with Rnd so that several scripts registered in the same
    ''' second each get a distinct key. Without it, ScriptManager ignores a block whose type and key
    ''' are already registered. The final True makes it wrap the script in script tags.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String)
        System.Web.UI.ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
End Class
