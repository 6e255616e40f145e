Imports System.Web
Imports System.Convert
Imports System.IO
Partial Public Class NS_PatientMenu
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds the patient menu as accordion HTML and writes it into menuContainer. It reads the
    ''' patient's sex so DELIVERY items can be hidden, and picks the "DM" or "PM" menu set from
    ''' IpcCurStatus. It then emits one group block per run of rows sharing a MenuGroupId, one
    ''' clickable div per menu row. Returns True after rendering; on any exception it logs and
    ''' returns False, leaving the container as it was.
    ''' </summary>
    Private Function LoadMenu() As Boolean

        Dim MenuBLL As New Cylaza.Mediware.CAS.Domain.MenuBLL
        Dim MenuDT As New DataTable
        Dim PatientMgr As New Cylaza.Mediware.CAS.Domain.PatientBLL
        Dim IsFemale As Boolean
        ' Starts at 0, so the first emitted row always opens a group (for positive group ids) and
        ' no closing tags are written before it.
        Dim PreviousMenuGroupID As Integer
        Dim sb As New System.Text.StringBuilder

        Dim Done As Boolean = False
        IsFemale = False
        Dim t_AccessCode As String = ""

        Try
            'Check if patient is Female
            '----------------------------
            Dim PtInfoDt As DataTable
            ' Request("pt_no").ToString throws when pt_no is absent from the request; the catch
            ' then logs and the menu is not rendered.
            PtInfoDt = PatientMgr.GetPatientById(Request("pt_no").ToString.Trim, "", "", "", "")
            If Not PtInfoDt Is Nothing AndAlso PtInfoDt.Rows.Count > 0 Then
                ' Only an exact "F" marks the patient as female. DBNull or any other code leaves
                ' IsFemale False, which hides every DELIVERY row below.
                If Not IsDBNull(PtInfoDt.Rows(0).Item("ptc_sex")) AndAlso PtInfoDt.Rows(0).Item("ptc_sex") = "F" Then IsFemale = True
            End If


            ' Comparing a String to Nothing with = is True for both a missing and an empty value,
            ' so both fall through to the "PM" menu set in the outer Else.
            If Not Request("IpcCurStatus") = Nothing Then
                ' After trimming, only the four codes PDD, DBP, DBC and PCO select the "DM" set.
                ' For example, " DBC " becomes "DBC" and loads DM, while "XYZ" loads PM. Or
                ' evaluates all four comparisons.
                If Request("IpcCurStatus").ToString.Trim = "PDD" Or Request("IpcCurStatus").ToString.Trim = "DBP" Or Request("IpcCurStatus").ToString.Trim = "DBC" Or Request("IpcCurStatus").ToString.Trim = "PCO" Then
                    MenuDT = MenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "NS", "E", "DM")
                Else
                    MenuDT = MenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "NS", "E", "PM")
                End If
            Else
                MenuDT = MenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "NS", "E", "PM")
            End If

            ' Select with no filter returns every row in table order. Grouping only compares each
            ' row with the previous emitted one, so a group id that comes back after another group
            ' opens a second block with the same ac- id.
            For Each Rw As DataRow In MenuDT.Select
                'Hide DELIVERY unless the patient is FEMALE.
                '----------------------------------------------------


                If (Not IsDBNull(Rw.Item("CMENU_UNIQUEID")) AndAlso Rw.Item("CMENU_UNIQUEID") = "DELIVERY" = True) And ((IsFemale = False) = True) Then
                    '- Do Nothing.
                Else
                    ' A DELIVERY row for a non-female patient is skipped entirely: it neither
                    ' opens a group nor updates PreviousMenuGroupID. A group made only of DELIVERY
                    ' rows therefore never appears.
                    If PreviousMenuGroupID <> Rw.Item("MenuGroupId") Then
                        ' Closes the article and div of the group that was open before this new
                        ' group id.
                        If PreviousMenuGroupID > 0 Then
                            sb.AppendLine("</article>")
                            sb.AppendLine("</div>")
                        End If
                        sb.AppendLine("<div class='divMenuGroup'>")
                        ' All group radios share name 'accordion', so the browser keeps at most
                        ' one checked. Each label's for attribute points at its own input (group 7
                        ' gives id and for 'ac-7'), so clicking a title selects that group.
                        sb.AppendLine("<input id='ac-" & Rw.Item("MenuGroupId") & "' name='accordion' type='radio' />")
                        sb.AppendLine("<label class='GroupTitle' for='ac-" & Rw.Item("MenuGroupId") & "'>" & Rw.Item("MenuGroup") & "</label>")
                        sb.AppendLine("<article class='ac-medium'>")
                    End If
                    Dim MenuUrl As String = CType(Rw.Item("MenuUrl"), String)

                    ' With an existing query string, patient parameters are joined with '&';
                    ' otherwise '?' starts the query. For example, "Chart.aspx?x=1" gets
                    ' "&Pt_No=…", while "Vitals.aspx" gets "?Pt_No=…".
                    If MenuUrl.IndexOf("?") > -1 Then
                        ' IndexOf > 0 means "exturl" matched at position 0 does not count.
                        ' Placeholder substitution happens only for URLs that already contain '?'.
                        If MenuUrl.ToLower.IndexOf("exturl") > 0 Then
                            ' String.Replace is case-sensitive, so the stored URL must use these
                            ' placeholders exactly as written, e.g. "@HoCode" but "@admitdate". A
                            ' request value that is Nothing removes the placeholder text.
                            MenuUrl = MenuUrl.Replace("@admitdate", Request("AdmitDate"))
                            MenuUrl = MenuUrl.Replace("@pt_no", Request("pt_no"))
                            MenuUrl = MenuUrl.Replace("@docode", Request("DoCode"))
                            MenuUrl = MenuUrl.Replace("@ipno", Request("IpNo"))
                            MenuUrl = MenuUrl.Replace("@usercode", Session("UserCode"))
                            MenuUrl = MenuUrl.Replace("@username", Session("UserName"))
                            MenuUrl = MenuUrl.Replace("@Cmodule", "NS")
                            MenuUrl = MenuUrl.Replace("@HoCode", Session("HoCode"))
                        End If
                        ' Pt_No is appended even after placeholder substitution, so an external
                        ' URL can carry the patient number twice.
                        MenuUrl = MenuUrl & "&Pt_No=" & Request("pt_no")
                    Else
                        MenuUrl = MenuUrl & "?Pt_No=" & Request("pt_no")
                    End If

                    ' Request values are concatenated unencoded. A missing value yields an empty
                    ' pair such as "&IpNo=", because concatenating Nothing in VB gives an empty
                    ' string.
                    MenuUrl = MenuUrl & "&IpNo=" & Request("IpNo")
                    MenuUrl = MenuUrl & "&DoCode=" & Request("DoCode")
                    MenuUrl = MenuUrl & "&AdmitDate=" & Request("AdmitDate")
                    MenuUrl = MenuUrl & "&Cmodule=NS"
                    MenuUrl = MenuUrl & "&MenuId=" & Rw.Item("MenuId")
                    ' Passes the current status through, so the target page receives the same
                    ' IpcCurStatus that chose the menu set.
                    MenuUrl = MenuUrl & "&IPCCurStatus=" & Request("IpcCurStatus")

                    ' The element id is the MenuId and the full URL sits in data-url,
                    ' HTML-attribute encoded. The ExtUrl class is decided again on the final URL
                    ' with the same "exturl" position rule as above.
                    sb.AppendLine("<div id='" & Rw.Item("MenuId") & "' data-url='" & HttpUtility.HtmlAttributeEncode(MenuUrl) & "' class='SMenu " & IIf(MenuUrl.ToLower.IndexOf("exturl") > 0, "ExtUrl", "") & "'>" & Rw.Item("MenuName") & "</div>")
                    ' Recorded only after the row is emitted, so the next row is compared against
                    ' the last group actually written.
                    PreviousMenuGroupID = Rw.Item("MenuGroupId")
                End If

            Next

            ' Closes the last open group; nothing is written when no row was emitted.
            If PreviousMenuGroupID > 0 Then
                sb.AppendLine("</article>")
                sb.AppendLine("</div>")
            End If

            ' Tests the fetched row count, not the emitted items. If every row was a hidden
            ' DELIVERY item, the container gets an empty string instead of the no-rights message.
            If MenuDT.Rows.Count > 0 Then
                menuContainer.InnerHtml = sb.ToString
            Else
                menuContainer.InnerHtml = "<div style='margin-top:10px;padding-left:10px;font-size:12px;'>There is no menu available for you. You have no rights !</div>"
            End If
            Done = True
        Catch ex As Exception
            Dim objGenFunc As New GenFunction
            ' The exception is logged with the method name and raw URL, then swallowed so the page
            ' still loads without a menu.
            objGenFunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Done = False
        End Try
        Return Done
    End Function
    ''' <summary>
    ''' Fills the patient header: ids, name, VIP flags, donor controls, gender/blood group/age line,
    ''' contact, insurance, address, remarks, occupation, photo, and the insurance or scheme
    ''' indicator. Data comes from one patient row and one admission row. After the patient part, it
    ''' reads the outlet's nurse-station parameter and queues client clicks that open fixed panels.
    ''' Exceptions are logged and swallowed.
    ''' </summary>
    Private Function LoadPatientInfo() As Boolean
        Dim PatientMGR As New Cylaza.Mediware.CAS.Domain.PatientBLL
        Dim pt_info As New DataTable
        Dim objGenFunc As New GenFunction
        Dim HospSett As New Cylaza.Mediware.CAS.Domain.SettingsBLL
        Dim IPMgr As New Cylaza.Mediware.CAS.Domain.IPConsultBLL
        Dim IPDetails As New DataTable
        Dim Done As Boolean
        Dim pt_gender As String

        Dim t_HospesSett As New Cylaza.Mediware.CAS.Core.HospitalSettingsDto
        Try
            t_HospesSett = HospSett.GetHospitalSettings()
            ' Stored before any patient lookup, so the back-date edit hours are in the session
            ' even when pt_no is empty.
            Session("HospitalTime") = t_HospesSett.NursesBackDateEditInHours
            Dim PtNo = Request("pt_no")
            ' PtNo.Length throws when pt_no is absent. The catch then logs, and the panel script
            ' after this block is not reached either.
            If PtNo.Length > 0 Then
                pt_info = PatientMGR.GetPatientById(PtNo.Trim, "", "", "", "")
                ' Request's indexer looks the key up without regard to case, so "IPNo" here reads
                ' the same value as "IpNo" elsewhere.
                IPDetails = IPMgr.Get_IPAdmissDetails(Request("IPNo"))
                If Not pt_info Is Nothing AndAlso pt_info.Rows.Count > 0 Then
                    lblPatientId.InnerText = pt_info.Rows(0).Item("PT_NO")
                    lblid.InnerText = pt_info.Rows(0).Item("PT_NO")
                    If Not IsDBNull(pt_info.Rows(0).Item("PTC_PTTYPE")) Then
                        ' "VI" shows the VIP image and "VV" the VVIP image; the same codes drive
                        ' divVIP and divVVIP further down.
                        If (pt_info.Rows(0).Item("PTC_PTTYPE") = "VI") Then
                            ImgVIP.Visible = True
                        ElseIf (pt_info.Rows(0).Item("PTC_PTTYPE") = "VV") Then
                            ImgVVIP.Visible = True
                        End If
                    End If
                ' vbProperCase capitalises the first letter of each word and lowercases the rest,
                ' e.g. "ABC DEF" becomes "Abc Def".
                lblPatientName.InnerText = StrConv(pt_info.Rows(0).Item("PTC_PTNAME"), vbProperCase) : lblname.InnerText = StrConv(pt_info.Rows(0).Item("PTC_PTNAME"), vbProperCase)
                ' The donor button caption set here ("Unmark Donor" or "Donor") is what
                ' btnSetDonor_ServerClick later reads to decide the direction of the change, so
                ' the texts must stay identical.
                If (IPDetails IsNot Nothing AndAlso IPDetails.Rows.Count > 0 AndAlso Not IsDBNull(IPDetails.Rows(0).Item("ISDONOR"))) Then
                    If IPDetails.Rows(0).Item("ISDONOR") = "Y" Then
                        lblDonor.Visible = True
                        btnSetDonor.Visible = True
                        btnSetDonor.Value = "Unmark Donor"
                        btnSetDonor.Attributes.Add("title", "Unmark Donor")
                        lblTitleDonor.Visible = True
                    Else
                        lblDonor.Visible = False
                        btnSetDonor.Visible = True
                        lblTitleDonor.Visible = False
                        btnSetDonor.Value = "Donor"
                        btnSetDonor.Attributes.Add("title", "Mark as Donor")
                    End If
                Else
                    ' With no admission row or a null ISDONOR, only the labels are hidden. The
                    ' button's visibility is left to markup and to LoadRights, which runs after
                    ' this method.
                    lblDonor.Visible = False
                    lblTitleDonor.Visible = False

                End If

                lblPatientDob.InnerText = pt_gender : lblVisitDate.InnerText = Request("AdmitDate")
                ' Any VisitDate that differs from today's date string in dd/MM/yyyy, including a
                ' missing one, queues a script that paints divVisitInfo red.
                If Not Request("VisitDate") = objGenFunc.GetDateString(Date.Today, "dd/MM/yyyy") Then
                    Me.RunScript(" $(document).ready(function () {" & _
                        "$('#divVisitInfo').css('background-color', 'rgb(245, 11, 11)');" & _
                    "});")
                End If

                lbldob.InnerText = pt_gender

                ' pt_gender is reused as the builder for the combined gender, blood group and age
                ' text.
                pt_gender = ""

                Select Case pt_info.Rows(0).Item("PTC_SEX")
                    Case "M"
                        pt_gender = "Male"
                    Case "F"
                        pt_gender = "Female"
                    Case "T"
                        pt_gender = "Transgender"
                    Case "O"
                        pt_gender = "Other"
                    Case Else
                        pt_gender = "Other"

                End Select


                ' Case Else always assigns a value, so pt_gender is never empty here and both
                ' separators are always added. Trace: "F", "B+", 34 years, 0 months, 5 days gives
                ' "Female  B+/ 34Y 5D". A null blood group gives "Female  / 34Y 5D".
                If pt_gender <> "" Then pt_gender = pt_gender & "  "
                pt_gender = pt_gender & IIf(IsDBNull(pt_info.Rows(0).Item("BLGROUP")), "", pt_info.Rows(0).Item("BLGROUP"))
                If pt_gender <> "" Then pt_gender = pt_gender & "/ "
                If pt_info.Rows(0).Item("PTN_YEARAGE") > 0 Then pt_gender = pt_gender & pt_info.Rows(0).Item("PTN_YEARAGE") & "Y"

                ' Zero month or day parts are left out, and each part that is added is preceded by
                ' a single space.
                If pt_info.Rows(0).Item("PTN_MONTHAGE") > 0 Then
                    If pt_gender <> "" Then pt_gender = pt_gender & " "
                    pt_gender = pt_gender & pt_info.Rows(0).Item("PTN_MONTHAGE") & "M"
                End If

                If pt_info.Rows(0).Item("PTN_DAYAGE") > 0 Then
                    If pt_gender <> "" Then pt_gender = pt_gender & " "
                    pt_gender = pt_gender & pt_info.Rows(0).Item("PTN_DAYAGE") & "D"
                End If

                lblPatientAge.InnerText = pt_gender : lblAge.InnerText = pt_gender

                'Contacts.
                '---------
                lblPatientContact.InnerText = IIf(IsDBNull(pt_info.Rows(0).Item("PTC_MOBILE")), "", "Contacts : " & pt_info.Rows(0).Item("PTC_MOBILE"))

                'Insurance.
                '----------
                lblpatientInsurance.InnerText = IIf(IsDBNull(pt_info.Rows(0).Item("PTC_INSURANCECOMPANY")), "", pt_info.Rows(0).Item("PTC_INSURANCECOMPANY"))

                'Address

                Dim t_Address As String = ""

                ' Each non-null part is followed by ", ". Trim removes the final space and
                ' Substring drops the trailing comma, e.g. "A" and "B" become "A, B, ", then "A,
                ' B,", then "A, B".
                If Not IsDBNull(pt_info.Rows(0).Item("PTC_LOADD1")) Then t_Address = pt_info.Rows(0).Item("PTC_LOADD1") & ", "
                If Not IsDBNull(pt_info.Rows(0).Item("PTC_LOADD2")) Then t_Address = t_Address & pt_info.Rows(0).Item("PTC_LOADD2") & ", "
                If Not IsDBNull(pt_info.Rows(0).Item("PTC_LOADD3")) Then t_Address = t_Address & pt_info.Rows(0).Item("PTC_LOADD3") & ", "
                If Not IsDBNull(pt_info.Rows(0).Item("PTC_LOADD4")) Then t_Address = t_Address & pt_info.Rows(0).Item("PTC_LOADD4") & ", "
                If Not IsDBNull(pt_info.Rows(0).Item("PTC_LOPIN")) Then t_Address = t_Address & pt_info.Rows(0).Item("PTC_LOPIN") & ", "

                t_Address = t_Address.Trim

                ' When every part is null the string stays empty, and the Substring is skipped so
                ' it cannot fail on length 0.
                If t_Address.Length > 0 Then
                    t_Address = StrConv(t_Address.Substring(0, t_Address.Length - 1), vbProperCase)
                End If
                lblPatientAddress.InnerText = t_Address

                'Remarks.
                '--------
                DivRemarks.Style("display") = "none"
                ' The remarks box is shown only when alert remarks exist. txtRemarks is the same
                ' control whose value SavePatientRemarks saves.
                If Not IsDBNull(pt_info.Rows(0).Item("PtAlertRemarks")) Then
                    txtRemarks.InnerText = StrConv(pt_info.Rows(0).Item("PtAlertRemarks"), vbProperCase)
                    DivRemarks.Style("display") = "block"
                Else
                    txtRemarks.InnerText = ""
                    DivRemarks.Style("display") = "none"
                End If

                'Occupaiton.
                '-----------
                If Not IsDBNull(pt_info.Rows(0).Item("OCCUPATION")) Then
                    lblPatientOccupation.Visible = True
                    lblPatientOccupation.InnerText = StrConv(pt_info.Rows(0).Item("OCCUPATION"), vbProperCase)
                Else
                    lblPatientOccupation.InnerText = " "
                    lblPatientOccupation.Visible = False
                End If


                'Patient Photo.
                '--------------
                If Not IsDBNull(pt_info.Rows(0).Item("PatientPhoto")) Then
                    ' The photo path joins the configured web image path, a PatientPhoto folder
                    ' and the stored file name with backslashes; with a null photo the image
                    ' source is left unchanged.
                    imgPhoto.Src = t_HospesSett.WebImagePath & "\PatientPhoto\" & pt_info.Rows(0).Item("PatientPhoto")
                End If

                'Insurance/Scheme.
                '-----------------

                If Not IPDetails Is Nothing Then
                    If IPDetails.Rows.Count > 0 Then
                        ' When both SC_CODE and INS_SLNO are present, the INS_SLNO line runs last,
                        ' so the insurance image is shown and the scheme image hidden.
                        If Not IsDBNull(IPDetails.Rows(0).Item("SC_CODE")) Or Not IsDBNull(IPDetails.Rows(0).Item("INS_SLNO")) Then
                            lblInsuranceSchemeStat.Visible = True
                            If Not IsDBNull(IPDetails.Rows(0).Item("SC_CODE")) Then imgInsStat.Visible = False : imgSchStat.Visible = True
                            If Not IsDBNull(IPDetails.Rows(0).Item("INS_SLNO")) Then imgInsStat.Visible = True : imgSchStat.Visible = False

                            Dim t_SchemeDesc As String = ""
                            ' A description is looked up only for a scheme code. With insurance
                            ' alone, or an empty description, the name label shows "-".
                            If Not IsDBNull(IPDetails.Rows(0).Item("SC_CODE")) Then t_SchemeDesc = New Cylaza.Mediware.CAS.Domain.OutPatientBLL().GetPtInsuranceSchemeDesc(IPDetails.Rows(0).Item("SC_CODE"))

                            If Not String.IsNullOrEmpty(t_SchemeDesc) Then
                                lblInsurSchemeName.InnerText = t_SchemeDesc
                            Else
                                lblInsurSchemeName.InnerText = "-"
                            End If


                        Else
                            imgInsStat.Visible = False : imgSchStat.Visible = False
                            lblInsuranceSchemeStat.Visible = False
                        End If
                    End If
                End If

                'VIP
                '=====================

                If pt_info.Rows.Count > 0 Then
                    ' Same type codes as above, this time toggling the VIP and VVIP containers.
                    If (Not IsDBNull(pt_info.Rows(0).Item("PTC_PTTYPE"))) Then
                        If pt_info.Rows(0).Item("PTC_PTTYPE") = "VI" Then
                            divVIP.Visible = True
                        ElseIf (pt_info.Rows(0).Item("PTC_PTTYPE") = "VV") Then
                            divVVIP.Visible = True
                        End If
                    End If
                End If
                End If
            End If
            ' Reached whenever no exception occurred, even with an empty pt_no.
            Dim Ns_Mngr As New Cylaza.Mediware.CAS.Domain.NurseStationBLL

            Dim NurseParam As New Cylaza.Mediware.CAS.Core.NurseStationDto
            ' Uses the outlet code that Page_Load copies from ou_code into the session before this
            ' method runs.
            NurseParam = Ns_Mngr.GetNurseParam(Session("OutletCode"))
            ' 1 clicks the image in DivDialogTitle, 2 the one in divPinPatientInfo, 3 both; any
            ' other value queues nothing. Passing True wraps the click in document ready so it
            ' runs after the elements exist.
            Select Case NurseParam.FixedNSPanel
                Case 1
                    Me.RunScript("$('img','#DivDialogTitle').click();", True)
                Case 2
                    Me.RunScript("$('img','#divPinPatientInfo').click();", True)
                Case 3
                    Me.RunScript("$('img','#DivDialogTitle').click();$('img','#divPinPatientInfo').click();", True)
                Case Else
            End Select


        Catch ex As Exception
            objGenFunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
        Return Done
    End Function

    'Loading Allergies.
    '==================
    Private Function LoadAllergies() As Boolean
        ' Renders two allergy lists into DivAlergy as one numbered table, hiding the box when both
        ' are empty. The table that RetrieveAsDt returns for kind "D" comes first, then the one
        ' for kind "X", both fetched with 50. Numbering continues across the two loops because i
        ' is shared. Items are proper-cased and HTML-encoded.
        Dim AllergiesMGR As New Cylaza.Mediware.CAS.Domain.AllergiesBLL
        Dim DonnotAskedAlg As New DataTable
        Dim Askedalergies As DataTable
        Dim Done As Boolean
        Dim sbalgy As New System.Text.StringBuilder
        Dim i As Integer = 0
        Dim t_Allergy As String = ""
        Try
            Dim PtNo = Request("pt_no")
            If PtNo.Length > 0 Then
                DonnotAskedAlg = AllergiesMGR.RetrieveAsDt(PtNo, 50, "D")

                Askedalergies = AllergiesMGR.RetrieveAsDt(PtNo, 50, "X")
                ' The title counts rows from both tables, e.g. 2 and 3 rows give "Allergies ( 5
                ' Nos. )" with rows numbered 1 to 5.
                sbalgy.Append("<h1 class='AllergyTitle'>Allergies ( " & DonnotAskedAlg.Rows.Count + Askedalergies.Rows.Count & " Nos. )</h1>")
                sbalgy.Append("<div " & " style='max-height:170px;overflow:auto;padding:4px;'>")
                sbalgy.Append("<table style='width:100%'>")
                For Each dtRow As DataRow In DonnotAskedAlg.Select
                    If t_Allergy.Length > 0 Then
                        t_Allergy = t_Allergy & "<br/>"
                    End If
                    i = i + 1
                    sbalgy.Append("<tr>")

                    sbalgy.Append("<td style='padding-right:8px;vertical-align:top;border-bottom:1px solid rgb(230, 230, 230);color:gray;width:2%;'>" & i & ".")
                    sbalgy.Append("</td><td style='vertical-align:top;border-bottom:1px solid rgb(230, 230, 230);width:80%;white-space: pre-wrap;word-break: break-all;'>")

                    ' Joins GenericName with MedicineItem in parentheses when present,
                    ' proper-cases the whole text, then encodes it so markup in names shows as
                    ' text. For example, "PARACETAMOL" with "TAB X" becomes "Paracetamol (Tab X)
                    ' ".
                    sbalgy.Append(HttpUtility.HtmlEncode(StrConv(dtRow.Item("GenericName") & IIf(IsDBNull(dtRow.Item("MedicineItem")), "", " (" & dtRow.Item("MedicineItem") & ") "), vbProperCase)))
                    sbalgy.Append("</td></tr>")
                Next
                For Each dtRow As DataRow In Askedalergies.Select
                    If t_Allergy.Length > 0 Then
                        t_Allergy = t_Allergy & "<br/>"
                    End If
                    i = i + 1
                    sbalgy.Append("<tr>")
                    sbalgy.Append("<td style='padding-right:8px;vertical-align:top;border-bottom:1px solid rgb(230, 230, 230);color:gray'>" & i & ".")
                    sbalgy.Append("</td><td style='vertical-align:top;border-bottom:1px solid rgb(230, 230, 230);white-space: pre-wrap;word-break: break-all;'>")
                    ' Here the second value is always wrapped in parentheses, with no null check
                    ' on either column.
                    sbalgy.Append(HttpUtility.HtmlEncode(StrConv(dtRow.Item("ALGYTYPE") & " (" & dtRow.Item("OTHERALLERGY") & ") ", vbProperCase)))
                    sbalgy.Append("</td></tr>")
                Next
                sbalgy.Append("</table>")
                sbalgy.Append("</div>")
                DivAlergy.InnerHtml = sbalgy.ToString()
                ' i equals the total rows rendered, so the box is hidden only when both lists are
                ' empty.
                If i > 0 Then
                    DivAlergy.Visible = True
                Else
                    DivAlergy.Visible = False
                End If
            End If
        Catch ex As Exception
            Dim objGenFunc As New GenFunction
            objGenFunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Done = False
        End Try
        Return Done

    End Function


    ''' <summary>
    ''' Runs only on the first request. Later postbacks from the donor and remarks buttons skip all
    ''' loading and rely on view state.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim objGenFunc As New GenFunction
            ' CheckSession comes first, so the loaders below run only after GenFunction's session
            ' check.
            objGenFunc.CheckSession()
            ' ou_code must reach the session before LoadPatientInfo reads OutletCode for the
            ' nurse-station parameter.
            If Len(Request("ou_code")) > 0 Then : Session("OutletCode") = Request("ou_code") : End If
            Me.LoadMenu()
            Me.LoadPatientInfo()
            Me.LoadAllergies()
            ' LoadRights runs after LoadPatientInfo, so its decision on btnSetDonor.Visible
            ' overrides the donor setup made there.
            Me.LoadRights()
            ' When opened from the nurse station, the close button is hidden and the right panel
            ' fills the full height.
            If Request("CallFrom") = "NS" Then
                DivRightCloseButton.Visible = False
                divRightPanel.Style("top") = "0px"
                divRightPanel.Style("height") = "100%"
            End If

            Me.CheckPreOPPostOP()
        End If
    End Sub
    ''' <summary>
    ''' With addScriptTag the script is wrapped in a jQuery document-ready handler. The registration
    ''' key combines the current second with a random number, so several calls in one request
    ''' register separate blocks instead of replacing each other.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then : Script = "$(document).ready(function() {   " & Script & "});" : End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    Public Sub CheckPreOPPostOP()
        Dim objGenFunc As New GenFunction
        Try
            Dim ds As New DataTable
            Dim NurseStationMngr As New Cylaza.Mediware.CAS.Domain.NurseStationBLL
            ' Only the first row's OPStat is used. "PREOP" or "POSTOP" prepends the selected class
            ' to the matching button's existing class; any other value leaves both buttons
            ' unchanged.
            ds = NurseStationMngr.GetPatientPreOPPostOP(Request("IpNo"))
            If ds.Rows.Count > 0 Then
                If ds.Rows(0)("OPStat") = "PREOP" Then
                    Me.divPreOP.Attributes.Add("Class", "BtnPrePostOPSelected " & Me.divPreOP.Attributes("Class") & "")
                ElseIf ds.Rows(0)("OPStat") = "POSTOP" Then
                    Me.divPostOP.Attributes.Add("Class", "BtnPrePostOPSelected " & Me.divPostOP.Attributes("Class") & " ")
                End If
            End If
        Catch ex As Exception
            objGenFunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' A page method called from client script with no page instance, so it touches no controls.
    ''' "PREOP" and "POSTOP" are stored as given and any other SetType clears the status with "". It
    ''' returns the stored value on success and "Error" when the update reports failure or throws.
    ''' </summary>
    <System.Web.Services.WebMethod()> _
    Public Shared Function SetPreOPPostOP(ByVal IpNo As String, ByVal SetType As String) As String
        Dim objGenFunc As New GenFunction
        Try
            Dim NurseStationMngr As New Cylaza.Mediware.CAS.Domain.NurseStationBLL
            Select Case SetType
                Case "PREOP"
                    If NurseStationMngr.SetPatientPreOPPostOP(IpNo, "PREOP") Then
                        Return "PREOP"
                    Else
                        Return "Error"
                    End If
                Case "POSTOP"
                    If NurseStationMngr.SetPatientPreOPPostOP(IpNo, "POSTOP") Then
                        Return "POSTOP"
                    Else
                        Return "Error"
                    End If
                Case Else
                    If NurseStationMngr.SetPatientPreOPPostOP(IpNo, "") Then
                        Return ""
                    Else
                        Return "Error"
                    End If

            End Select
        Catch ex As Exception
            objGenFunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "Error"
        End Try
    End Function

    ''' <summary>
    ''' The server-side save button simply delegates to SavePatientRemarks.
    ''' </summary>
    Protected Sub btnSaveRemarks_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveRemarks.ServerClick
        Call SavePatientRemarks()
    End Sub

    ''' <summary>
    ''' Saves the trimmed remarks text for pt_no. On success it hides the save button, keeps the
    ''' remarks box visible and shows an info message; on failure or exception it shows an error
    ''' message. An empty pt_no does nothing; a missing one throws and is reported as an error.
    ''' </summary>
    Private Function SavePatientRemarks() As Boolean
        Dim PatientMgr As New Cylaza.Mediware.CAS.Domain.PatientBLL
        Dim objGenFunc As New GenFunction
        Try
            Dim t_Ptno As String
            t_Ptno = Request("pt_no")

            If t_Ptno.Length > 0 Then
                If PatientMgr.SavePatientRemarks(t_Ptno, txtRemarks.Value.Trim, "", "", "", "", "") Then
                    btnSaveRemarks.Style("display") = "none"
                    DivRemarks.Style("display") = "block"
                    objGenFunc.RunScript(Me, "ShowError('Info','Remarks Saved')", False)
                Else
                    objGenFunc.RunScript(Me, "ShowError('Error','Error while saving remarks')", False)
                    btnSaveRemarks.Style("display") = "block"
                End If
            End If

        Catch ex As Exception
            objGenFunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            objGenFunc.RunScript(Me, "ShowError('Error','Error while saving remarks')", False)
        End Try
    End Function
    ''' <summary>
    ''' Works in two postbacks. When hidNewflag is not "T", it only fills the confirmation text and
    ''' opens the dialog. When it is "T", it performs the change. The flag is reset to "F" in both
    ''' branches, so each confirmation applies to one change.
    ''' </summary>
    Protected Sub btnSetDonor_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetDonor.ServerClick
        Dim PatientConsultObj As New Cylaza.Mediware.CAS.Domain.PatientBLL
        Dim TEXT As String
        Dim DonorType As String = ""
        If Not hidNewflag.Value = "T" Then
            hidNewflag.Value = "F"
            If btnSetDonor.Value = "Unmark Donor" Then
                TEXT = "Do you want to Unmark as a donor ? "

            Else
                TEXT = "Do you want to Mark as a donor ? "
            End If
            divconfirmation.InnerText = TEXT
            ' TEXT goes inside a single-quoted script string; both fixed messages contain no
            ' quotes.
            RunScript("$('#divconfirmation').text('" & TEXT & "');")
            RunScript("ShowDialog();")
        Else
            hidNewflag.Value = "F"
            ' The direction comes from the current caption: "Unmark Donor" sends "N", any other
            ' caption sends "Y".
            If btnSetDonor.Value = "Unmark Donor" Then
                DonorType = "N"
            Else
                DonorType = "Y"
            End If

            ' On success the captions are flipped to match the new state. On failure the controls
            ' fall back to the unmarked state whatever the previous state was.
            Dim IsMarkedasDonor As Boolean = PatientConsultObj.SetPatientAsDonor(Request("IPNo"), DonorType)
            If IsMarkedasDonor Then

                btnSetDonor.Visible = True
                lblDonor.Visible = True
                If DonorType = "Y" Then
                    btnSetDonor.Value = "Unmark Donor"
                    btnSetDonor.Attributes.Add("title", "Unmark Donor")

                Else
                    btnSetDonor.Value = "Donor"
                    btnSetDonor.Attributes.Add("title", "Mark as Donor")
                    lblDonor.Visible = False
                    lblTitleDonor.Visible = False
                    RunScript("$('#lblTitleDonor').hide();")
                End If


            Else
                lblDonor.Visible = False
                lblTitleDonor.Visible = False
                RunScript("$('#lblTitleDonor').hide();")
                btnSetDonor.Visible = True
                btnSetDonor.Value = "Donor"
                btnSetDonor.Attributes.Add("title", "Mark as Donor")

            End If

        End If
    End Sub
    ''' <summary>
    ''' Applies only when a SHOW_DONORMARK menu exists for module NS. The button is shown only if
    ''' the user's menu rows, fetched with "S" and an empty set, include that unique id; an empty or
    ''' missing list hides it. If no such menu exists, the visibility set by LoadPatientInfo stays.
    ''' </summary>
    Private Sub LoadRights()
        Dim MenuBLL As New Cylaza.Mediware.CAS.Domain.MenuBLL
        Dim DtRights As New DataTable
        Dim UserRightsDto As New Cylaza.Mediware.CAS.Core.UserRightsDto
        Dim UserProfileMgr As New Cylaza.Mediware.CAS.Domain.UserProfileBLL
        Dim t_MenuDt As New DataTable
        t_MenuDt = New Cylaza.Mediware.CAS.Domain.MenuBLL().GetMenuFromUniqId("SHOW_DONORMARK", "NS")

        If t_MenuDt.Rows.Count > 0 Then
            Dim dt As DataTable = New Cylaza.Mediware.CAS.Domain.MenuBLL().GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "NS", "S", "")
            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    ' Filters the user's menu rows by unique id and counts the matches; any match
                    ' makes the donor button visible.
                    Dim drows As Integer = dt.Select("[CMENU_UNIQUEID]='SHOW_DONORMARK'").Count
                    If drows > 0 Then
                        btnSetDonor.Visible = True
                    Else
                        btnSetDonor.Visible = False
                    End If
                Else
                    btnSetDonor.Visible = False
                End If
            Else
                btnSetDonor.Visible = False
            End If
        End If

    End Sub

End Class
