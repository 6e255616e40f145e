Imports System.Text.RegularExpressions

''' <summary>
''' The patient menu page through the running site (test.sh): each test arranges its rows in the
''' test database, signs in through the sign-in stand-in and speaks HTTP to the page.
''' </summary>
<TestFixture>
Public Class PatientMenuTests
    ''' <summary>
    ''' Each test gets a fresh Site that Arrange signs in as NURSE1 of hospital H01. A test that
    ''' needs a visitor with no session replaces it.
    ''' </summary>
    Private Browser As Site

    <SetUp>
    Public Sub Arrange()
        ' Runs before every test. RESTART IDENTITY resets the serial ids, so allergy rows inserted
        ' later number from 1 and list in insertion order, since AllergiesBLL orders by id.
        Site.Db("TRUNCATE patient, scheme, ip_admission, patient_drug_allergy, patient_other_allergy, menu_group, menu, user_menu_rights, hospital_settings, outlet RESTART IDENTITY CASCADE")
        ' Values are stored in capitals so tests can check the page's title-casing, e.g. 'ANNA
        ' MARIA' rendered as 'Anna Maria' and 'fall risk' as 'Fall Risk'.
        Site.Db("INSERT INTO patient (pt_no, ptc_ptname, ptc_sex, blgroup, ptn_yearage, ptn_monthage, ptc_mobile, ptc_insurancecompany, ptc_loadd1, ptc_loadd2, ptc_lopin, ptalertremarks, occupation, patientphoto)" &
                " VALUES ('P1', 'ANNA MARIA', 'F', 'A+', 30, 1, '555 0100', 'ACME INSURANCE', '1 MAIN ROAD', 'EASTVILLE', '600001', 'fall risk', 'NURSE', 'p1.jpg')")
        ' Only ip_no and pt_no are set. Tests update isdonor, sc_code, ins_slno and opstat
        ' themselves when they need them.
        Site.Db("INSERT INTO ip_admission (ip_no, pt_no) VALUES ('IP1', 'P1')")
        ' Positional values in the table's column order. '/photos' becomes the start of the photo
        ' src checked in the banner test.
        Site.Db("INSERT INTO hospital_settings VALUES (24, '/photos')")
        Site.Db("INSERT INTO menu_group VALUES (1, 'Care', 1), (2, 'Orders', 2)")
        ' Menus 1 to 4 are patient-menu (PM) items and 5 is a discharge-menu (DM) item. 6 is the
        ' special right (type S, no category) behind the donor button.
        Site.Db("INSERT INTO menu (menuid, menuname, menuurl, menugroupid, cmenu_uniqueid, cmodule, menutype, category) VALUES" &
                " (1, 'Vitals', 'Vitals.aspx', 1, 'VITALS', 'NS', 'E', 'PM'), (2, 'Delivery', 'Delivery.aspx', 1, 'DELIVERY', 'NS', 'E', 'PM')," &
                " (3, 'Drug Orders', 'Orders.aspx?Mode=E', 2, 'ORDERS', 'NS', 'E', 'PM'), (4, 'Lab', 'Lab.aspx', 2, 'LAB', 'NS', 'E', 'PM')," &
                " (5, 'Discharge Summary', 'Summary.aspx', 1, 'SUMMARY', 'NS', 'E', 'DM'), (6, 'Donor Marking', '', 1, 'SHOW_DONORMARK', 'NS', 'S', '')")
        ' NURSE1 has every menu but Lab.
        Site.Db("INSERT INTO user_menu_rights SELECT 'H01', 'NURSE1', menuid FROM menu WHERE menuid <> 4")
        ' A new Site starts with an empty cookie jar. SignIn keeps the session cookie whose
        ' session holds HoCode, UserCode and UserName.
        Browser = New Site
        Browser.SignIn()
    End Sub

    ''' <summary>The start tag of the element with that id, or "" when it is not rendered.</summary>
    Private Function Tag(ByVal Id As String) As String
        ' Finds the first start tag whose id equals Id exactly. Id goes into the pattern
        ' unescaped, so it must hold no regex metacharacters.
        Return Regex.Match(Browser.Html, "<[^<>]*\bid=""" & Id & """[^<>]*>").Value
    End Function

    Private Function Attr(ByVal Id As String, ByVal Name As String) As String
        ' Matches the attribute name case-insensitively inside Tag(Id). A missing tag or attribute
        ' yields "" because a failed Match has an empty group.
        Return Regex.Match(Tag(Id), "\b" & Name & "=""([^""]*)""", RegexOptions.IgnoreCase).Groups(1).Value
    End Function

    Private Function TextOf(ByVal Id As String) As String
        ' Captures text only up to the next '<', so a child element cuts it short. The text stays
        ' HTML-encoded as rendered.
        Return Regex.Match(Browser.Html, "\bid=""" & Id & """[^<>]*>([^<]*)<").Groups(1).Value
    End Function

    ' One test a job.

    <Test>
    Public Sub PageSendsAnUnsignedUserToSignInAndRendersAfterIt()
        ' A fresh Site has no session. Follow:=False keeps the redirect answer so its Location
        ' header can be checked.
        Browser = New Site
        Browser.Send("/NS/PatientMenu.aspx?pt_no=P1&IpNo=IP1", Follow:=False)
        ' HttpUtility.UrlEncode writes lowercase hex, giving %2f and %3f in the ReturnUrl.
        StringAssert.Contains("/Login.aspx?ReturnUrl=%2fNS%2fPatientMenu.aspx%3fpt_no%3dP1%26IpNo%3dIP1", Browser.Location)
        ' Adding the user's fields to the sign-in URL fills the session. The followed redirect
        ' then lands back on the original page URL.
        Browser.Send(Browser.Location & "&HoCode=H01&UserCode=NURSE1&UserName=Nurse")
        Assert.AreEqual("/NS/PatientMenu.aspx?pt_no=P1&IpNo=IP1", Browser.Url)
        Assert.AreEqual("Anna Maria", TextOf("lblname"), "rendered for the signed-in user")
    End Sub

    <Test>
    Public Sub MenuListsTheNursesGroupsAndItemsWithTheirUrls()
        ' Open sends the default P1/IP1 query with IpcCurStatus ADM, so only patient-menu items
        ' the nurse has rights to appear.
        Dim Html As String = Browser.Open()
        StringAssert.Contains("<label class='GroupTitle' for='ac-1'>Care</label>", Html)
        StringAssert.Contains("<label class='GroupTitle' for='ac-2'>Orders</label>", Html)
        ' data-url is menuurl plus the page's query fields. They are joined with & here because
        ' Orders.aspx?Mode=E already has a '?', unlike Vitals.aspx below. The & is encoded as
        ' &amp; in the attribute.
        StringAssert.Contains("<div id='3' data-url='Orders.aspx?Mode=E&amp;Pt_No=P1&amp;IpNo=IP1&amp;DoCode=D1&amp;AdmitDate=01/12/2026&amp;Cmodule=NS&amp;MenuId=3&amp;IPCCurStatus=ADM' class='SMenu '>Drug Orders</div>", Html)
        StringAssert.Contains("data-url='Vitals.aspx?Pt_No=P1&amp;IpNo=IP1", Html)
        StringAssert.Contains(">Delivery</div>", Html)
        ' Lab, menu 4, has no rights row. Discharge Summary belongs to the DM category and is
        ' excluded.
        StringAssert.DoesNotContain(">Lab</div>", Html, "no right to it")
        StringAssert.DoesNotContain(">Discharge Summary</div>", Html, "discharge menu")
    End Sub

    <Test>
    Public Sub BannerShowsThePatientAndAdmission()
        Browser.Open()
        ' F and the blood group render as 'Female  A+' with two spaces, and ages 30 and 1 as '30Y
        ' 1M'. Name, address, occupation and remarks are title-cased.
        Assert.AreEqual({"Anna Maria", "P1", "Female  A+/ 30Y 1M", "Contacts : 555 0100", "ACME INSURANCE", "1 Main Road, Eastville, 600001", "Nurse", "Fall Risk", "01/12/2026"},
                        {TextOf("lblPatientName"), TextOf("lblPatientId"), TextOf("lblPatientAge"), TextOf("lblPatientContact"), TextOf("lblpatientInsurance"),
                         TextOf("lblPatientAddress"), TextOf("lblPatientOccupation"), TextOf("txtRemarks"), TextOf("lblVisitDate")})
        Assert.AreEqual({"Anna Maria", "P1", "Female  A+/ 30Y 1M"}, {TextOf("lblname"), TextOf("lblid"), TextOf("lblAge")})
        ' The src joins webimagepath, \PatientPhoto\ and patientphoto.
        Assert.AreEqual("/photos\PatientPhoto\p1.jpg", Attr("imgPhoto", "src"))
        ' Without IpNo or the other defaults, the patient fields still render from pt_no alone.
        Browser.Send("/NS/PatientMenu.aspx?pt_no=P1")
        Assert.AreEqual({"Anna Maria", "Female  A+/ 30Y 1M", "1 Main Road, Eastville, 600001"}, {TextOf("lblPatientName"), TextOf("lblPatientAge"), TextOf("lblPatientAddress")}, "no admission number")
    End Sub

    <Test>
    Public Sub AllergiesAreListedWithTheirCount()
        ' ASPIRIN has a null medicine item, so it renders with no parenthesised part and no
        ' trailing space.
        Site.Db("INSERT INTO patient_drug_allergy (pt_no, genericname, medicineitem) VALUES ('P1', 'PENICILLIN', 'AMOXIL'), ('P1', 'ASPIRIN', NULL)")
        ' The angle brackets and ampersand check that the text is title-cased and then
        ' HTML-encoded.
        Site.Db("INSERT INTO patient_other_allergy (pt_no, algytype, otherallergy) VALUES ('P1', 'FOOD', 'PEANUTS <RAW> & SEEDS')")
        Dim Html As String = Browser.Open()
        ' The count covers both kinds: 2 drug allergies plus 1 other gives 3.
        StringAssert.Contains("Allergies ( 3 Nos. )", Html)
        ' Drug allergies are numbered first in insertion order, and other allergies continue the
        ' numbering at 3.
        StringAssert.IsMatch("1\.</td><td[^>]*>Penicillin \(Amoxil\) </td>.*2\.</td><td[^>]*>Aspirin</td>.*3\.</td><td[^>]*>Food \(Peanuts &lt;Raw&gt; &amp; Seeds\) </td>", Html)
    End Sub

    <Test>
    Public Sub SaveRemarksStoresThemAndSaysSo()
        Browser.Open()
        ' PostBack resubmits the hidden fields of the last answer, view state included, with the
        ' button as event target and the new remarks.
        Browser.PostBack("btnSaveRemarks", "txtRemarks=needs help walking")
        StringAssert.Contains("ShowError('Info','Remarks Saved')", Browser.Html)
        ' Site.Db returns the first column of the first row.
        Assert.AreEqual("needs help walking", Site.Db("SELECT ptalertremarks FROM patient WHERE pt_no = 'P1'"))
    End Sub

    <Test>
    Public Sub DonorIsMarkedAndUnmarkedAfterConfirmation()
        ' Starting unmarked means the first click offers to mark.
        Site.Db("UPDATE ip_admission SET isdonor = 'N'")
        Browser.Open()
        ' Without hidNewflag the postback only shows the confirmation dialog script. The database
        ' is still checked as unchanged.
        Browser.PostBack("btnSetDonor")
        StringAssert.Contains("$('#divconfirmation').text('Do you want to Mark as a donor ? ');", Browser.Html)
        StringAssert.Contains("ShowDialog();", Browser.Html)
        Assert.AreEqual("N", Site.Db("SELECT isdonor FROM ip_admission"), "not before confirmation")
        ' With hidNewflag=T the postback counts as confirmed. The flag is written and the button
        ' label flips.
        Browser.PostBack("btnSetDonor", "hidNewflag=T")
        Assert.AreEqual({"Unmark Donor", "Y"}, {Attr("btnSetDonor", "value"), Site.Db("SELECT isdonor FROM ip_admission")})
        Assert.IsNotEmpty(Tag("lblDonor"))
        ' A further click without confirmation now offers to unmark.
        Browser.PostBack("btnSetDonor")
        StringAssert.Contains("Do you want to Unmark as a donor ? ", Browser.Html)
        Browser.PostBack("btnSetDonor", "hidNewflag=T")
        Assert.AreEqual({"Donor", "N"}, {Attr("btnSetDonor", "value"), Site.Db("SELECT isdonor FROM ip_admission")})
        ' lblDonor is rendered only while the admission is a donor.
        Assert.IsEmpty(Tag("lblDonor"))
    End Sub

    <Test>
    Public Sub PreOpAndPostOpAreSetShownAndCleared()
        ' The JSON page method echoes the status it set in the answer's d value.
        Assert.AreEqual("PREOP", Browser.SetPreOPPostOP("IP1", "PREOP"))
        Browser.Open()
        ' The selected button gets BtnPrePostOPSelected in front of its classes. The POSTOP list
        ' ends in a space and the PREOP list does not, and both are compared exactly.
        Assert.AreEqual({"BtnPrePostOPSelected BtnPrePostOP NewButton", "BtnPrePostOP NewButton"}, {Attr("divPreOP", "class"), Attr("divPostOP", "class")})
        Assert.AreEqual("POSTOP", Browser.SetPreOPPostOP("IP1", "POSTOP"))
        Browser.Open()
        Assert.AreEqual({"BtnPrePostOP NewButton", "BtnPrePostOPSelected BtnPrePostOP NewButton "}, {Attr("divPreOP", "class"), Attr("divPostOP", "class")})
        Assert.AreEqual("", Browser.SetPreOPPostOP("IP1", ""))
        ' An empty status stores '' rather than null; a null would come back as DBNull and fail
        ' this equality.
        Assert.AreEqual("", Site.Db("SELECT opstat FROM ip_admission"))
        Browser.Open()
        Assert.AreEqual({"BtnPrePostOP NewButton", "BtnPrePostOP NewButton"}, {Attr("divPreOP", "class"), Attr("divPostOP", "class")})
    End Sub

    ' The menu's rules.

    <Test>
    Public Sub DischargeStatusesGiveTheDischargeMenu()
        ' Each of these statuses swaps the patient menu for the discharge menu.
        For Each Status As String In {"PDD", "DBP", "DBC", "PCO"}
            Browser.Open("IpcCurStatus=" & Status)
            StringAssert.Contains(">Discharge Summary</div>", Browser.Html, Status)
            StringAssert.DoesNotContain(">Vitals</div>", Browser.Html, Status)
        Next
    End Sub

    <Test>
    Public Sub DeliveryIsLeftOutForAPatientWhoIsNotFemale()
        ' Delivery is dropped for a patient who is not female, although the nurse has the right to
        ' it.
        Site.Db("UPDATE patient SET ptc_sex = 'M'")
        Browser.Open()
        StringAssert.DoesNotContain(">Delivery</div>", Browser.Html)
        StringAssert.Contains(">Vitals</div>", Browser.Html)
    End Sub

    <Test>
    Public Sub ExternalUrlGetsItsPlaceholdersFilled()
        ' The @ placeholders are filled from the query and session values, and exturl=1 marks the
        ' item as external.
        Site.Db("UPDATE menu SET menuurl = 'Lab.aspx?exturl=1&p=@pt_no&i=@ipno&a=@admitdate&d=@docode&u=@usercode&n=@username&m=@Cmodule&h=@HoCode' WHERE menuid = 3")
        ' After substitution the usual Pt_No and IpNo fields are still appended.
        StringAssert.Contains("data-url='Lab.aspx?exturl=1&amp;p=P1&amp;i=IP1&amp;a=01/12/2026&amp;d=D1&amp;u=NURSE1&amp;n=Nurse&amp;m=NS&amp;h=H01&amp;Pt_No=P1&amp;IpNo=IP1", Browser.Open())
        StringAssert.Contains("class='SMenu ExtUrl'>Drug Orders</div>", Browser.Html)
    End Sub

    <Test>
    Public Sub NoRightsGiveTheNoMenuMessage()
        ' With no rights, GetUserMenuData returns no rows and the page shows the message instead
        ' of a menu.
        Site.Db("DELETE FROM user_menu_rights")
        StringAssert.Contains("There is no menu available for you. You have no rights !", Browser.Open())
    End Sub

    ' The banner's rules.

    <Test>
    Public Sub VipAndVvipMarkersFollowThePatientType()
        ' Type VI shows only the VIP div and image, and VV only the VVIP ones.
        Site.Db("UPDATE patient SET ptc_pttype = 'VI'")
        Browser.Open()
        Assert.AreEqual({True, True, False, False}, {Tag("divVIP") <> "", Tag("ImgVIP") <> "", Tag("divVVIP") <> "", Tag("ImgVVIP") <> ""})
        Site.Db("UPDATE patient SET ptc_pttype = 'VV'")
        Browser.Open()
        Assert.AreEqual({False, False, True, True}, {Tag("divVIP") <> "", Tag("ImgVIP") <> "", Tag("divVVIP") <> "", Tag("ImgVVIP") <> ""})
    End Sub

    <Test>
    Public Sub SchemeAndInsuranceStatusOfTheAdmission()
        Assert.IsEmpty(Tag("lblInsuranceSchemeStat"), "neither")
        Site.Db("INSERT INTO scheme VALUES ('S1', 'State Scheme')")
        ' A scheme code shows that scheme's description and only the scheme image.
        Site.Db("UPDATE ip_admission SET sc_code = 'S1'")
        Browser.Open()
        Assert.AreEqual({"State Scheme", True, False}, {TextOf("lblInsurSchemeName"), Tag("imgSchStat") <> "", Tag("imgInsStat") <> ""})
        ' With no scheme but an insurance serial, the name shows '-' and only the insurance image
        ' appears.
        Site.Db("UPDATE ip_admission SET sc_code = NULL, ins_slno = 5")
        Browser.Open()
        Assert.AreEqual({"-", False, True}, {TextOf("lblInsurSchemeName"), Tag("imgSchStat") <> "", Tag("imgInsStat") <> ""})
        Site.Db("UPDATE ip_admission SET ins_slno = NULL")
        Browser.Open()
        Assert.IsEmpty(Tag("lblInsuranceSchemeStat"), "neither")
    End Sub

    <Test>
    Public Sub VisitOnAnotherDayIsMarked()
        ' The red background marks a VisitDate other than today. Open defaults VisitDate to today
        ' in dd/MM/yyyy.
        Const Marker As String = "$('#divVisitInfo').css('background-color', 'rgb(245, 11, 11)');"
        StringAssert.DoesNotContain(Marker, Browser.Open())
        StringAssert.Contains(Marker, Browser.Open("VisitDate=01/01/2020"))
    End Sub

    <Test>
    Public Sub DonorButtonNeedsTheDonorMarkRight()
        ' Removing the right to menu 6, SHOW_DONORMARK, hides the donor button.
        Site.Db("DELETE FROM user_menu_rights WHERE menuid = 6")
        Browser.Open()
        Assert.IsEmpty(Tag("btnSetDonor"))
    End Sub

    ' The layout's rules.

    <Test>
    Public Sub OutletPinsThePanelsItNames()
        ' The third value matches FixedNSPanel. 1 pins the right panel (DivDialogTitle), 2 the
        ' patient panel (divPinPatientInfo), and 3 both.
        Site.Db("INSERT INTO outlet VALUES ('W0', 'Ward', 0), ('W1', 'Ward', 1), ('W2', 'Ward', 2), ('W3', 'Ward', 3)")
        For Each Expected As Object() In {New Object() {"W0", False, False}, New Object() {"W1", True, False}, New Object() {"W2", False, True}, New Object() {"W3", True, True}}
            Browser.Open("ou_code=" & Expected(0))
            ' The whole array is compared so a failure names the outlet.
            Assert.AreEqual(Expected, {Expected(0), Browser.Html.Contains("$('img','#DivDialogTitle').click();"), Browser.Html.Contains("$('img','#divPinPatientInfo').click();")})
        Next
    End Sub

    <Test>
    Public Sub CalledFromTheNurseStationTheCloseButtonIsLeftOut()
        Browser.Open()
        Assert.IsNotEmpty(Tag("DivRightCloseButton"))
        ' CallFrom=NS drops the close button and stretches the right panel to full height. It also
        ' writes 'NS' into the page script's condition.
        Browser.Open("CallFrom=NS")
        Assert.IsEmpty(Tag("DivRightCloseButton"))
        StringAssert.Contains("top:0px;height:100%", Attr("divRightPanel", "style"))
        StringAssert.Contains("if ('NS' == ""NS"") {", Browser.Html)
    End Sub

    ' Error paths.

    <Test>
    Public Sub PreOpForAnUnknownAdmissionAnswersError()
        ' IP9 has no admission row, so the update touches nothing and the method answers Error.
        Assert.AreEqual("Error", Browser.SetPreOPPostOP("IP9", "PREOP"))
    End Sub

    <Test>
    Public Sub FailedRemarksSaveSaysSo()
        ' P9 does not exist, so the remarks update touches no row and the page reports the
        ' failure.
        Browser.Open("pt_no=P9")
        Browser.PostBack("btnSaveRemarks", "txtRemarks=x")
        StringAssert.Contains("ShowError('Error','Error while saving remarks')", Browser.Html)
    End Sub

    <Test>
    Public Sub UnknownPatientStillGetsTheMenuAndTheOutletsPanels()
        Site.Db("INSERT INTO outlet VALUES ('W3', 'Ward', 3)")
        ' The outlet's panels and the menu come from queries that do not need the patient row, so
        ' they still render when the patient is unknown.
        Browser.Open("pt_no=P9", "ou_code=W3")
        StringAssert.Contains(">Vitals</div>", Browser.Html)
        StringAssert.Contains("$('img','#divPinPatientInfo').click();", Browser.Html)
    End Sub
End Class
