Imports System.IO
Imports Xunit

''' <summary>Uses the screen served by host/run.sh over HTTP, as a browser does.</summary>
Public Class PrelimDeathEntryTests

    ''' <summary>
    ''' Formatted once in the screen's day/month/year 12-hour format. It lies a day in the past, so
    ''' it passes the check that the time is earlier than now.
    ''' </summary>
    Private Shared ReadOnly Yesterday As String = Site.FormatDate(Date.Now.AddDays(-1))

    <Fact>
    Public Sub OpensAdmittedPatient()
        ' The double dot in the name and the zero days let the assertions below check how the
        ' screen formats the name and the age.
        Dim ids = Site.SeedAdmission("JOHN..SMITH", "M", 70, 2, 0, "R_T1")
        Dim browser As New Site
        browser.SignIn()
        Dim page As String = browser.Open(ids(0), ids(1))
        Assert.Contains("Patient ID", page)
        Assert.Equal(ids(0), Site.TextOf(page, "Div_Patient_ID"))
        ' The expected text holds the name in title case with the double dot collapsed, then the
        ' gender and only the year and month parts of the age, because days is 0.
        Assert.Equal("John.Smith&nbsp;,&nbsp;  <span>M/70Y 2M </span>", Site.TextOf(page, "Div_Patient_Name"))
        Assert.Equal(ids(1), Site.TextOf(page, "Div_IP_Number"))
        ' SeedAdmission stores the admission in ISO order, and the screen shows it as
        ' day/month/year with AM/PM.
        Assert.Equal("01/12/2026 09:30:00 AM", Site.TextOf(page, "Div_Admission_Date"))
        Assert.Equal("Dr. Asha Rao", Site.TextOf(page, "Div_Doctor_Name"))
        Assert.Equal("Ward 3", Site.TextOf(page, "Div_Nursing_Station"))
        Assert.Equal("Deluxe", Site.TextOf(page, "Div_Room_Type"))
        Assert.Equal("Room T1", Site.TextOf(page, "Div_Room"))
        Assert.Equal("B-7", Site.TextOf(page, "Div_Bed_Number"))
        Assert.Equal("Asha Rao", Site.ValueOf(page, "txtDeclaredby"))
        Assert.Equal("D_T1", Site.ValueOf(page, "hidDocCode"))
        Assert.Equal("N", Site.ValueOf(page, "hidPageMode"))
    End Sub

    <Fact>
    Public Sub AgeShowsOnlyPartsAboveZeroAndRoomIsBlankWithoutOne()
        ' No years and no room: the age text should drop the year part, and the room's LEFT JOIN
        ' yields NULL RMC_DESC, shown as an empty div.
        Dim ids = Site.SeedAdmission("mary jones", "F", Nothing, 3, 12, Nothing)
        Dim browser As New Site
        browser.SignIn()
        Dim page As String = browser.Open(ids(0), ids(1))
        Assert.EndsWith("<span>F/3M 12D</span>", Site.TextOf(page, "Div_Patient_Name"))
        Assert.Equal("", Site.TextOf(page, "Div_Room"))
    End Sub

    <Fact>
    Public Sub ReopensStoredEntry()
        Dim ids = Site.SeedAdmission("ANIL", "M", 50, 0, 0, "R_T1")
        ' The entry is inserted directly with doctor D_T2 and death care "Y", and RETURNING gives
        ' the serial number expected in hidDRSLNO.
        Dim slno = Site.Sql("INSERT INTO PRELIM_DEATH_ENTRY (PT_NO, IP_NO, PDD_DEATHDATE, PDC_DECLAREDDOCODE, PDC_DEATHCARE, PDC_DEATHCAREUSCODE, PDD_DEATHCAREDATE)" &
                            " VALUES (@p0, @p1, '2026-12-05 18:45:10', 'D_T2', 'Y', 'U_OLD', '2026-12-05 18:45:10') RETURNING PDN_SLNO", ids(0), ids(1))
        Dim browser As New Site
        browser.SignIn()
        Dim page As String = browser.Open(ids(0), ids(1))
        ' The stored 24-hour time 18:45:10 is expected back as 06:45:10 PM.
        Assert.Equal("05/12/2026 06:45:10 PM", Site.ValueOf(page, "txtDate"))
        Assert.Equal("Vikram Shah", Site.ValueOf(page, "txtDeclaredby"))
        Assert.Equal("D_T2", Site.ValueOf(page, "hidDocCode"))
        Assert.Matches("id=""chkPrelimDeathEntry""[^>]*checked", page)
        Assert.Equal(slno.ToString(), Site.ValueOf(page, "hidDRSLNO"))
        ' An existing entry switches the page to edit mode.
        Assert.Equal("E", Site.ValueOf(page, "hidPageMode"))
    End Sub

    <Fact>
    Public Sub SaveStoresNewEntry()
        Dim ids = Site.SeedAdmission("RAVI", "M", 60, 0, 0, "R_T1")
        Dim browser As New Site
        browser.SignIn()
        ' Posts the opened form with a death time and the death-care box ticked. The answer should
        ' carry the success script and edit mode.
        Dim answer As String = browser.Save(browser.Open(ids(0), ids(1)), "txtDate", Yesterday, "chkPrelimDeathEntry", "on")
        Assert.Contains("ShowError('Info','Data Saved Successfully ')", answer)
        Assert.Equal("E", Site.ValueOf(answer, "hidPageMode"))
        Assert.Equal(1L, Site.EntryCount(ids(0)))
        ' Outlet, user and hospital codes come from the sign-in session. On this first ticked
        ' save, the death-care user and date equal the user and the death time.
        Assert.Equal(ids(1) & "|" & Yesterday & "|D_T1|OU_T1|U_T1|HO_T1|Y|U_T1|" & Yesterday,
                     Site.Sql("SELECT CONCAT_WS('|', IP_NO, TO_CHAR(PDD_DEATHDATE, 'DD/MM/YYYY HH12:MI:SS AM'), PDC_DECLAREDDOCODE, OU_CODE, US_CODE, HO_CODE, PDC_DEATHCARE," &
                                      " PDC_DEATHCAREUSCODE, TO_CHAR(PDD_DEATHCAREDATE, 'DD/MM/YYYY HH12:MI:SS AM')) FROM PRELIM_DEATH_ENTRY WHERE PT_NO = @p0", ids(0)))
    End Sub

    <Fact>
    Public Sub SaveUpdatesEntryKeepingEarlierDeathCareUser()
        Dim ids = Site.SeedAdmission("SITA", "F", 80, 0, 0, "R_T1")
        Dim first As New Site
        ' Signing in as a different user lets the check below tell the death-care user apart from
        ' the user of the later save.
        first.SignIn("U_OLD")
        first.Save(first.Open(ids(0), ids(1)), "txtDate", Yesterday, "chkPrelimDeathEntry", "on")

        Dim second As New Site
        second.SignIn("U_NEW")
        Dim later As String = Site.FormatDate(Date.Now.AddHours(-1))
        ' The reopened page still has the box ticked, so this save keeps death care with only a
        ' new death time.
        Dim answer As String = second.Save(second.Open(ids(0), ids(1)), "txtDate", later)
        Assert.Contains("Data Saved Successfully", answer)
        Assert.Equal(1L, Site.EntryCount(ids(0)))
        ' US_CODE follows the latest user, while PDC_DEATHCAREUSCODE keeps the first user and the
        ' death-care date follows the new death time.
        Assert.Equal("U_NEW|U_OLD|" & later, Site.Sql("SELECT CONCAT_WS('|', US_CODE, PDC_DEATHCAREUSCODE, TO_CHAR(PDD_DEATHCAREDATE, 'DD/MM/YYYY HH12:MI:SS AM')) FROM PRELIM_DEATH_ENTRY WHERE PT_NO = @p0", ids(0)))

        ' Nothing leaves the box out of the post, so it is unticked. The same row is updated, with
        ' both death-care columns set to NULL.
        second.Save(answer, "chkPrelimDeathEntry", Nothing)
        Assert.Equal(1L, Site.EntryCount(ids(0)))
        Assert.Equal(0L, Site.Sql("SELECT COUNT(*) FROM PRELIM_DEATH_ENTRY WHERE PT_NO = @p0 AND (PDC_DEATHCAREUSCODE IS NOT NULL OR PDD_DEATHCAREDATE IS NOT NULL)", ids(0)))
    End Sub

    <Fact>
    Public Sub RefusesBadInputAndStoresNothing()
        Dim ids = Site.SeedAdmission("GOPAL", "M", 40, 0, 0, "R_T1")
        Dim browser As New Site
        browser.SignIn()
        Dim page As String = browser.Open(ids(0), ids(1))
        ' Each attempt posts the same opened page, so only the named field differs from a valid
        ' form.
        Assert.Contains("ShowError('Warning','Please Enter Date & Time of Death')", browser.Save(page, "txtDate", ""))
        Assert.Contains("ShowError('Warning','Date&Time must be less than current Date&Time')", browser.Save(page, "txtDate", Site.FormatDate(Date.Now.AddDays(1))))
        ' This time is earlier than the seeded admission time.
        Assert.Contains("ShowError('Warning','Date&Time must be greater than admit Date&Time')", browser.Save(page, "txtDate", "30/11/2026 11:00:00 PM"))
        Assert.Contains("ShowError('Warning','Please Select Doctor')", browser.Save(page, "txtDate", Yesterday, "txtDeclaredby", ""))
        ' SeedAdmission never inserts this doctor code, so the save fails and the screen answers
        ' with its generic warning.
        Assert.Contains("ShowError('Warning','Unable to Save Preliminary Death Entry.')", browser.Save(page, "txtDate", Yesterday, "hidDocCode", "NO_SUCH_DOCTOR"))
        Assert.Equal(0L, Site.EntryCount(ids(0)))
    End Sub

    <Fact>
    Public Sub SendsVisitorWithoutSessionToSignInAndBack()
        Dim ids = Site.SeedAdmission("HARI", "M", 30, 0, 0, "R_T1")
        Dim browser As New Site
        ' GetPage follows redirects, so RequestMessage holds the final URL after the sign-in round
        ' trip.
        Dim screen As String = "/NS/PrelimDeathEntry.aspx?Pt_No=" & ids(0) & "&IpNo=" & ids(1)
        Dim signIn = browser.GetPage(screen)
        Assert.Equal("/SignIn.aspx", signIn.RequestMessage.RequestUri.AbsolutePath)
        ' The comparison ignores case because HttpUtility.UrlEncode writes lowercase hex escapes,
        ' while Uri.EscapeDataString writes uppercase ones.
        Assert.Contains("ReturnUrl=" & Uri.EscapeDataString(screen), signIn.RequestMessage.RequestUri.Query, StringComparison.OrdinalIgnoreCase)
        ' With all three codes present, the sign-in handler fills the session and redirects to
        ' ReturnUrl, which is the screen.
        Dim back = browser.GetPage("/SignIn.aspx?UserCode=U_T1&OutletCode=OU_T1&HoCode=HO_T1&ReturnUrl=" & Uri.EscapeDataString(screen))
        Assert.Equal(screen, back.RequestMessage.RequestUri.PathAndQuery)
        Assert.Equal(ids(0), Site.TextOf(back.Content.ReadAsStringAsync().Result, "Div_Patient_ID"))
    End Sub

    <Fact>
    Public Sub LogsLoadFailureAndStillAnswers()
        ' LogFile is an app-relative "~/" path; joined to the web root, it names the file that
        ' MapPath resolves on the server.
        Dim log As String = Path.Combine(Site.WebRoot, Site.Setting("LogFile").Replace("~/", ""))
        ' Reading starts at the old length, so only entries this request appends are checked. The
        ' start is 0 when no log exists yet.
        Dim before As Long = If(File.Exists(log), New FileInfo(log).Length, 0)
        Dim browser As New Site
        browser.SignIn()
        ' Without Pt_No and IpNo the load fails, yet the page should still answer successfully and
        ' log the failure under LoadPatientInfo.
        Dim response = browser.GetPage("/NS/PrelimDeathEntry.aspx")
        Assert.True(response.IsSuccessStatusCode)
        Using reader As New StreamReader(log)
            reader.BaseStream.Seek(before, SeekOrigin.Begin)
            Assert.Contains("Method : LoadPatientInfo", reader.ReadToEnd())
        End Using
    End Sub

End Class
