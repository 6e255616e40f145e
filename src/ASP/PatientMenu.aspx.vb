Namespace ASP
    ''' <summary>
    ''' Page class for ~/NS/PatientMenu.aspx. It builds the patient banner controls into the form
    ''' and renders the surrounding markup and script from its string resource.
    ''' </summary>
    Public Class ns_patientmenu_aspx
        Inherits Global.NS_PatientMenu
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared across every instance of this page type. It only ever moves from False to True,
        ''' and only inside the constructor, once both other Shared fields have been assigned.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the object returned by ReadStringResource. FrameworkInitialize passes it to
        ''' SetStringResourcePointer on every request, and every offset and length used by
        ''' CreateResourceBasedLiteralControl and WriteUTF8ResourceString in this class indexes into
        ''' it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped dependency object built from the two virtual paths below.
        ''' FrameworkInitialize adds this one shared object to each new instance instead of
        ''' rebuilding it per request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' DebuggerNonUserCode makes a debugger with Just My Code enabled step over this
        ''' constructor, and over every builder marked the same way.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, before the Shared-field check, so each request gets the same
            ' app-relative path whether or not it is the first.
            Me.AppRelativeVirtualPath = "~/NS/PatientMenu.aspx"
            ' These Shared fields are filled by the first instance only. Every later request
            ' reuses the same string resource and dependency list.
            If Not __initialized Then
                ' Every slice this class reads must lie inside this resource. The furthest one
                ' ends at 18078 + 5434 = 23512.
                __stringResource = Me.ReadStringResource()
                ' Upper bound 1 gives two slots, indices 0 and 1, one for each path assigned
                ' below.
                Dim dependencies(1) As String
                dependencies(0) = "~/NS/PatientMenu.aspx"
                dependencies(1) = "~/NS/PatientMenu.aspx.vb"
                ' Both the markup file and its code file are registered. A change to either one
                ' discards the cached page type.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set only after both Shared fields hold values. If ReadStringResource or
                ' GetWrappedFileDependencies throws, the flag stays False and the next instance
                ' repeats the work.
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False means handlers such as Page_Load are not bound by name. Handlers in
        ''' NS_PatientMenu run only if attached with Handles or AddHandler.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As System.Web.UI.ScriptManager
            ' Each __BuildControl function in this class follows the same order: create the
            ' control, store it in its field, set attributes and ID, add child content, and return
            ' it for the caller to add to its parent.
            Dim ctrl As System.Web.UI.ScriptManager = New System.Web.UI.ScriptManager()
            ' The inherited field and the form share this single instance, so base-class code that
            ' reads ScriptManager1 reaches the control that is actually in the tree.
            Me.ScriptManager1 = ctrl
            ' A page may hold only one ScriptManager. Adding a second one anywhere in this tree
            ' raises an error at runtime.
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlmenuContainer() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Rendered as a section element with class ac-container. It holds only whitespace
            ' here.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("section")
            Me.menuContainer = ctrl
            ' HtmlGenericControl has no typed Class property, so class and style go through
            ' IAttributeAccessor. The value is stored in Attributes and rendered exactly as given.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "ac-container")
            ctrl.ID = "menuContainer"
            ' IParserAccessor exposes AddParsedSubObject, which appends each child to the
            ' control's Controls collection. The call order below is therefore the order in which
            ' the children render.
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbCrLf & vbTab))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDivRightCloseButton() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' A plain div whose only child is the literal with the close icon. Its style is set
            ' inline rather than through a class.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.DivRightCloseButton = ctrl
            ctrl.ID = "DivRightCloseButton"
            ' The style value contains a line break and indentation. Browsers treat these as
            ' whitespace between declarations, so the value still acts as one style.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "right: 0px; width: 15px; height: 22px;" & vbCrLf & "                border-bottom-color: White; border-bottom-width: 1px; background-color: rgb(211, 71, 27);")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' The close icon is plain markup with id btnDialogClose, not a server control. Only
            ' client script can reach it.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                <img src=""../Img/whiteclose.png"" id=""btnDialogClose"" style=""margin-left: -3px;"" title=""Close"" />" & vbCrLf & "            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivRightPanel() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' The panel holds a single resource-based literal and no server controls, so its inner
            ' markup can change only by editing the resource slice.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.divRightPanel = ctrl
            ctrl.ID = "divRightPanel"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' First slice of the string resource: offset 0, length 329, so the next slice starts
            ' at 0 + 329 = 329.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 329, True))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivconfirmation() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' This div has only whitespace inside it. Any text it shows must be supplied after
            ' render.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.divconfirmation = ctrl
            ctrl.ID = "divconfirmation"
            ' The title attribute goes into the rendered markup; nothing else in this class reads
            ' it.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "Confirmation")
            ' Starts hidden with display: none and carries a title attribute; it has no content
            ' besides whitespace.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 20%; text-align: center; padding-top: 3%; padding-bottom: 2%; font-size: 12px; font-weight: bold; display: none;")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As System.Web.UI.Control)
            ' UpdateProgress calls this each time it instantiates ProgressTemplate. It adds one
            ' literal holding the status div, so the template has no server controls and sets no
            ' fields.
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' LiteralControl text is written without HTML encoding, so the markup in this string
            ' reaches the browser unchanged.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                        Working...Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlupdateProgress1() As System.Web.UI.UpdateProgress
            ' DisplayAfter and DynamicLayout are not set, so the UpdateProgress defaults apply,
            ' including the 500 millisecond delay before the template is shown.
            Dim ctrl As System.Web.UI.UpdateProgress = New System.Web.UI.UpdateProgress()
            Me.updateProgress1 = ctrl
            ' The progress template is built only when UpdateProgress needs it. No
            ' AssociatedUpdatePanelID is set, so it shows during an async postback from any panel.
            ctrl.ProgressTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            ' The ID is assigned after the template, and nothing in this class refers to
            ' updateProgress1 by ID.
            ctrl.ID = "updateProgress1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlimgPhoto() As System.Web.UI.HtmlControls.HtmlImage
            ' Built each time the UpdatePanel template is instantiated. The imgPhoto field points
            ' at that instance.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlImage = New System.Web.UI.HtmlControls.HtmlImage()
            Me.imgPhoto = ctrl
            ' The image is created inside the template builder rather than directly under the
            ' page, so TemplateControl is set to this page explicitly.
            ctrl.TemplateControl = Me
            ' The placeholder image stays unless server code replaces Src.
            ctrl.Src = "../Img/nophoto.png"
            ctrl.ID = "imgPhoto"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
            ' The inline width of 43% is relative to the image's containing block, which comes
            ' from the resource markup that follows it.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding: 4px; border-color: rgb(168, 168, 168); width: 43%;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblDonor() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' A div rather than a label, so it renders as a block element holding the fixed word
            ' Donor.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.lblDonor = ctrl
            ctrl.TemplateControl = Me
            ' blueOvalBox is also used by lblTitleDonor in the header strip, so the two donor
            ' markers share one style class.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "blueOvalBox")
            ctrl.ID = "lblDonor"
            ' With Visible = False no HTML is emitted at all, so only server code can show this
            ' marker. That differs from the display: none used on btnSaveRemarks and the refresh
            ' buttons, which stay in the page for script.
            ctrl.Visible = False
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: left;" & vbCrLf & "                                width: 94%;")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' The text Donor is the only content. Nothing in this class changes it; only Visible
            ' decides whether it appears.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                Donor" & vbCrLf & "                            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivVIP() As System.Web.UI.HtmlControls.HtmlImage
            ' Despite the div prefix in its name, this control is an img element.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlImage = New System.Web.UI.HtmlControls.HtmlImage()
            Me.divVIP = ctrl
            ctrl.TemplateControl = Me
            ctrl.Src = "../Img/vip.png"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "VIP Patient")
            ' Both VIP images carry the same alt text. The title attribute is what distinguishes
            ' VIP from VVIP on hover.
            ctrl.Alt = "alert img"
            ctrl.ID = "divVIP"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding-top: 5px; padding-left: 5px;")
            ' Not rendered until server code sets Visible to True. divVVIP is handled the same
            ' way, independently.
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivVVIP() As System.Web.UI.HtmlControls.HtmlImage
            ' Same shape as divVIP with the vvip image and title. The two Visible flags are
            ' independent, so both can be shown at once.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlImage = New System.Web.UI.HtmlControls.HtmlImage()
            Me.divVVIP = ctrl
            ctrl.TemplateControl = Me
            ctrl.Src = "../Img/vvip.png"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "VVIP Patient")
            ctrl.Alt = "alert img"
            ctrl.ID = "divVVIP"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding-top: 5px; padding-left: 5px;")
            ' Starts hidden, so on a first render neither divVIP nor divVVIP produces any markup.
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPatientId() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Rendered as an HTML label element with no for attribute, so it is not tied to any
            ' input and serves only to display text.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("label")
            Me.lblPatientId = ctrl
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "BlueRTCurveBox")
            ctrl.ID = "lblPatientId"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: left;")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' Only whitespace is added, so the id text must be set by server code or client
            ' script.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv1() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Div1 exists to wrap lblPatientId, and its full-width style with float: left places
            ' the id on its own row.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.Div1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "Div1"
            ' margin-top: 8px spaces this row from the VIP and donor block closed by the literal
            ' before it.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100%; float: left; margin-top: 8px;")
            Dim patientIdLabel As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            ' The patient id label is nested inside Div1 instead of being placed directly in the
            ' template.
            patientIdLabel = Me.__BuildControllblPatientId()
            parser.AddParsedSubObject(patientIdLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPatientName() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Like the other patient fields, it starts with only whitespace. The name shown comes
            ' from later code.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.lblPatientName = ctrl
            ctrl.TemplateControl = Me
            ' RedRBCurveBox is shared with Div2 and lblInsuranceSchemeStat, which override its
            ' background color inline.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "RedRBCurveBox")
            ctrl.ID = "lblPatientName"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 94%;" & vbCrLf & "                            float: left;")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv2() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Div2 has no content of its own beyond whitespace. Its inline background gives a
            ' green box in place of the class color.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.Div2 = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "RedRBCurveBox")
            ctrl.ID = "Div2"
            ' The green background-color here overrides whatever color RedRBCurveBox sets, because
            ' inline styles win over class rules of equal importance.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "background-color: rgb(21, 129, 58);" & vbCrLf & "                            float: left; width: 94%;")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPatientAge() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' First of six PSub divs: age, birth date, contact, insurance, address and occupation.
            ' Only age and occupation add inline styles.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.lblPatientAge = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "PSub")
            ctrl.ID = "lblPatientAge"
            ' The border-bottom and margin-bottom separate the age line from the birth date block
            ' that follows.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "text-align: right; font-weight: bold;" & vbCrLf & "                            font-size: 14px; color: black; line-height: 21px; border-bottom: 1px solid gray;" & vbCrLf & "                            margin-bottom: 5px;")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPatientDob() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Carries class PSub and no inline style, so its look comes entirely from the
            ' stylesheet.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.lblPatientDob = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "PSub")
            ctrl.ID = "lblPatientDob"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPatientContact() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Same shape as lblPatientDob: a PSub div holding only whitespace until its text is
            ' set.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.lblPatientContact = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "PSub")
            ctrl.ID = "lblPatientContact"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblpatientInsurance() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Same shape as lblPatientDob. The plain-markup lblpatientInsuranceInfo div is placed
            ' right after it.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.lblpatientInsurance = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "PSub")
            ctrl.ID = "lblpatientInsurance"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPatientAddress() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Same shape as lblPatientDob; no inline style.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.lblPatientAddress = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "PSub")
            ctrl.ID = "lblPatientAddress"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPatientOccupation() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' The only PSub div with padding and bold text inline, which sets it apart from the
            ' other patient fields.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.lblPatientOccupation = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "PSub")
            ctrl.ID = "lblPatientOccupation"
            ' The 0.16 alpha lets the parent's background show through the green tint.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "background-color: rgba(57, 153, 19, 0.16);" & vbCrLf & "                            color: rgb(27, 25, 27); font-weight: bold; padding: 5px;")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblInsurSchemeName() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' No class or style of its own, so it takes its look from lblInsuranceSchemeStat, the
            ' box that contains it.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("label")
            Me.lblInsurSchemeName = ctrl
            ctrl.ID = "lblInsurSchemeName"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlimgInsStat() As System.Web.UI.HtmlControls.HtmlImage
            ' The src is relative to the page's folder, as with the other images built here.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlImage = New System.Web.UI.HtmlControls.HtmlImage()
            Me.imgInsStat = ctrl
            ctrl.Src = "../Img/umbrella.png"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "Insured")
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "position: relative; margin-top: 3px;" & vbCrLf & "                                float: right;")
            ctrl.ID = "imgInsStat"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlimgSchStat() As System.Web.UI.HtmlControls.HtmlImage
            ' Same layout as imgInsStat. Both float right, so in the rendered row this one sits to
            ' the left of imgInsStat, since it comes later in source order.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlImage = New System.Web.UI.HtmlControls.HtmlImage()
            Me.imgSchStat = ctrl
            ctrl.Src = "../Img/Scheme.png"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "Scheme")
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "position: relative; margin-top: 3px;" & vbCrLf & "                                float: right;")
            ctrl.ID = "imgSchStat"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblInsuranceSchemeStat() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' The grey background overrides RedRBCurveBox's color, as Div2 does with green.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.lblInsuranceSchemeStat = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "RedRBCurveBox")
            ctrl.ID = "lblInsuranceSchemeStat"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "background-color: rgb(109, 109, 109);" & vbCrLf & "                            font-weight: normal; line-height: 20px; margin-top: 2px;")
            ' These locals only hold each child long enough to add it. Other code reaches the
            ' controls through their fields.
            Dim schemeNameLabel As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim insuredImage, schemeImage As System.Web.UI.HtmlControls.HtmlImage
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            ' The scheme name label and the insured and scheme images are children of
            ' lblInsuranceSchemeStat. Both images use float: right and are always rendered.
            schemeNameLabel = Me.__BuildControllblInsurSchemeName()
            parser.AddParsedSubObject(schemeNameLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            insuredImage = Me.__BuildControlimgInsStat()
            parser.AddParsedSubObject(insuredImage)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            schemeImage = Me.__BuildControlimgSchStat()
            parser.AddParsedSubObject(schemeImage)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRemarks() As System.Web.UI.HtmlControls.HtmlTextArea
            ' HtmlTextArea posts its text back on each postback, and the posted value replaces
            ' what the control held.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlTextArea = New System.Web.UI.HtmlControls.HtmlTextArea()
            Me.txtRemarks = ctrl
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Enter Remarks")
            ctrl.ID = "txtRemarks"
            ' maxlength on a textarea is applied by the browser. Nothing on this control limits
            ' the text that reaches the server.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("maxlength", "2000")
            ' max-height limits vertical growth to 300 pixels when the user resizes the box. Width
            ' is left to the stylesheet or the browser.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "max-height: 300px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSaveRemarks() As System.Web.UI.HtmlControls.HtmlInputButton
            ' An input of type button does not submit the form by itself, so any save action must
            ' come from script bound to it.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlInputButton = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnSaveRemarks = ctrl
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnSaveRemarks"
            ' Value is the caption the button shows.
            ctrl.Value = "Save"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
            ' Rendered but hidden with display: none, so client script can reveal it. With Visible
            ' = False it would be absent from the page.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;margin-top: 2px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDivRemarks() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Holds the comment icon, the remarks box and the hidden Save button, in that render
            ' order.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.DivRemarks = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivRemarks"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100%")
            Dim remarksArea As System.Web.UI.HtmlControls.HtmlTextArea
            Dim saveButton As System.Web.UI.HtmlControls.HtmlInputButton
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' position: fixed places the icon relative to the viewport rather than to DivRemarks,
            ' so the icon stays put while the panel scrolls.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            <img src=""../img/DocComments.png"" style=""position: fixed; margin-top: 15px; margin-left: 3px;"" />" & vbCrLf & "                            "))
            remarksArea = Me.__BuildControltxtRemarks()
            parser.AddParsedSubObject(remarksArea)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            saveButton = Me.__BuildControlbtnSaveRemarks()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnRefreshAllergy() As System.Web.UI.HtmlControls.HtmlInputButton
            ' Type button with no server-side handler wired here. Clicking it does nothing on the
            ' server unless script or the base class attaches behaviour.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlInputButton = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnRefreshAllergy = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnRefreshAllergy"
            ctrl.Value = "refresh"
            ' Kept in the page as a hidden element rather than made invisible on the server, so
            ' script can still find it by id.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnRefreshPatientInfo() As System.Web.UI.HtmlControls.HtmlInputButton
            ' Rendered with the same Value, refresh, as btnRefreshAllergy. Only the ID tells the
            ' two apart.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlInputButton = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnRefreshPatientInfo = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnRefreshPatientInfo"
            ctrl.Value = "refresh"
            ' Same pattern as btnRefreshAllergy: the button is present in the markup but not
            ' shown.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnPatRecord() As System.Web.UI.HtmlControls.HtmlInputButton
            ' Visible type-button input. Like the other inputs of type button here, it does not
            ' submit the form by itself.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlInputButton = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.BtnPatRecord = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.ID = "BtnPatRecord"
            ctrl.Value = "Medical Record"
            ' top: 15px takes effect only if a stylesheet gives the button a position other than
            ' static.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding: 6px; top: 15px; font-weight: normal;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSetDonor() As System.Web.UI.HtmlControls.HtmlInputButton
            ' Shares the NewButton class and inline style with BtnPatRecord, so the two render as
            ' a matched pair in the same div.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlInputButton = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnSetDonor = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.ID = "btnSetDonor"
            ' The title appears as a tooltip; the caption shown on the button is Donor.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "Mark as donor")
            ctrl.Value = "Donor"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding: 6px; top: 15px; font-weight: normal;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivPreOP() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' A div with text content instead of an input, so it has no value and does not post
            ' back. Any click behaviour must come from script.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.divPreOP = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "BtnPrePostOP NewButton")
            ctrl.ID = "divPreOP"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "font-weight: normal;")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' The caption PRE-OP is literal text inside the div.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                PRE-OP" & vbCrLf & "                            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivPostOP() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Mirror of divPreOP with the caption POST-OP; the two differ only in ID and text.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.divPostOP = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "BtnPrePostOP NewButton")
            ctrl.ID = "divPostOP"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "font-weight: normal;")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                POST-OP" & vbCrLf & "                            "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDivAlergy() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' The allergy list container, holding only whitespace. Its entries must be written
            ' into it after render.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.DivAlergy = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivAlergy"
            ' Three classes are combined; the shadow and border classes are also used by imgPhoto
            ' and divDictionary.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "Alergy LGShadow LGBorder")
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "margin-top: 4px;")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidNewflag() As System.Web.UI.HtmlControls.HtmlInputHidden
            ' HtmlInputHidden renders an input of type hidden that the browser posts back with the
            ' form.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hidNewflag = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ' On a postback the posted value for this ID replaces the initial value set below,
            ' because the control loads its value from the form data.
            ctrl.ID = "hidNewflag"
            ' Every fresh render of the template starts with "F". Anything else comes from script
            ' or server code after the initial render.
            ctrl.Value = "F"
            Return ctrl
        End Function

        ''' <summary>
        ''' This builds the content of UpdPanelAllergy: photo, donor/VIP flags, id, name, age, birth
        ''' date, contact, insurance, address, occupation, scheme status, remarks, hidden refresh
        ''' buttons, record and donor buttons, pre-op/post-op, allergy list and the new flag. A
        ''' partial postback of the panel re-renders all of it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As System.Web.UI.Control)
            ' Locals only carry each child from its builder to AddParsedSubObject. The fields
            ' assigned inside the builders are what other code reads.
            Dim photoImage As System.Web.UI.HtmlControls.HtmlImage
            Dim contactDiv, insuranceDiv, addressDiv, occupationDiv, schemeStatDiv, remarksDiv As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim refreshAllergyButton, refreshPatientInfoButton, patRecordButton, setDonorButton As System.Web.UI.HtmlControls.HtmlInputButton
            Dim donorDiv, preOpDiv, postOpDiv, allergyDiv As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim newFlagHidden As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim vipImage, vvipImage As System.Web.UI.HtmlControls.HtmlImage
            Dim patientIdContainer, patientNameDiv, greenDiv, patientAgeDiv, patientDobDiv As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            ' Controls added directly to this template get TemplateControl = Me in their builders.
            ' Nested ones such as lblPatientId, txtRemarks and imgInsStat sit under a parent that
            ' already has it.
            photoImage = Me.__BuildControlimgPhoto()
            parser.AddParsedSubObject(photoImage)
            ' Slice 329..869 (329 + 540). It continues from the divRightPanel slice even though
            ' this one belongs to the UpdatePanel template.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(329, 540, True))
            ' lblDonor is added after the second resource slice, so it renders inside whatever
            ' markup that slice leaves open.
            donorDiv = Me.__BuildControllblDonor()
            parser.AddParsedSubObject(donorDiv)
            ' Opens the div that holds the VIP and VVIP images, side by side with float: left.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            <div style=""float: left; width: auto;"">" & vbCrLf & "                                "))
            vipImage = Me.__BuildControldivVIP()
            parser.AddParsedSubObject(vipImage)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                "))
            vvipImage = Me.__BuildControldivVVIP()
            parser.AddParsedSubObject(vvipImage)
            ' This literal closes two divs: the one opened before divVIP, and one opened earlier
            ' in the 329..869 resource slice. Editing that slice must keep the nesting balanced.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                        </div>" & vbCrLf & "                        <!--Patient #<br>-->" & vbCrLf & "                        "))
            patientIdContainer = Me.__BuildControlDiv1()
            parser.AddParsedSubObject(patientIdContainer)
            ' HTML comments such as this one are written into the response as-is and are visible
            ' in the page source.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        <!-- Name <br>-->" & vbCrLf & "                        "))
            patientNameDiv = Me.__BuildControllblPatientName()
            parser.AddParsedSubObject(patientNameDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        <div class=""Clear"">" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
            greenDiv = Me.__BuildControlDiv2()
            parser.AddParsedSubObject(greenDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        <!--Gender/ Age <br>-->" & vbCrLf & "                        "))
            patientAgeDiv = Me.__BuildControllblPatientAge()
            parser.AddParsedSubObject(patientAgeDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        <!--DOB<br>-->" & vbCrLf & "                        "))
            patientDobDiv = Me.__BuildControllblPatientDob()
            parser.AddParsedSubObject(patientDobDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            contactDiv = Me.__BuildControllblPatientContact()
            parser.AddParsedSubObject(contactDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            insuranceDiv = Me.__BuildControllblpatientInsurance()
            parser.AddParsedSubObject(insuranceDiv)
            ' lblpatientInsuranceInfo is plain markup, not a server control. Only client script
            ' can fill it.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        <div class=""PSub"" id=""lblpatientInsuranceInfo"">" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
            addressDiv = Me.__BuildControllblPatientAddress()
            parser.AddParsedSubObject(addressDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            occupationDiv = Me.__BuildControllblPatientOccupation()
            parser.AddParsedSubObject(occupationDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            schemeStatDiv = Me.__BuildControllblInsuranceSchemeStat()
            parser.AddParsedSubObject(schemeStatDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            remarksDiv = Me.__BuildControlDivRemarks()
            parser.AddParsedSubObject(remarksDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            refreshAllergyButton = Me.__BuildControlbtnRefreshAllergy()
            parser.AddParsedSubObject(refreshAllergyButton)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            refreshPatientInfoButton = Me.__BuildControlbtnRefreshPatientInfo()
            parser.AddParsedSubObject(refreshPatientInfoButton)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        <div>" & vbCrLf & "                            "))
            patRecordButton = Me.__BuildControlBtnPatRecord()
            parser.AddParsedSubObject(patRecordButton)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            setDonorButton = Me.__BuildControlbtnSetDonor()
            parser.AddParsedSubObject(setDonorButton)
            ' Closes the div around BtnPatRecord and btnSetDonor and opens the div for PRE-OP and
            ' POST-OP, which the literal after divPostOP closes.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""Clear"">" & vbCrLf & "                        </div>" & vbCrLf & "                        <div>" & vbCrLf & "                            "))
            ' PRE-OP and POST-OP are div elements styled as buttons (BtnPrePostOP NewButton), not
            ' input buttons.
            preOpDiv = Me.__BuildControldivPreOP()
            parser.AddParsedSubObject(preOpDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            postOpDiv = Me.__BuildControldivPostOP()
            parser.AddParsedSubObject(postOpDiv)
            ' Closes the PRE-OP/POST-OP div, so DivAlergy and hidNewflag sit after it at the
            ' template's top level.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""Clear"">" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
            allergyDiv = Me.__BuildControlDivAlergy()
            parser.AddParsedSubObject(allergyDiv)
            ' Only whitespace separates the allergy div from the hidden flag, so the flag renders
            ' as the last element in the panel.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                         "))
            newFlagHidden = Me.__BuildControlhidNewflag()
            parser.AddParsedSubObject(newFlagHidden)
            ' The template ends with whitespace. Nothing after hidNewflag belongs to the
            ' UpdatePanel's content.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdPanelAllergy() As System.Web.UI.UpdatePanel
            ' Created with its default properties, so UpdateMode and ChildrenAsTriggers keep their
            ' defaults.
            Dim ctrl As System.Web.UI.UpdatePanel = New System.Web.UI.UpdatePanel()
            Me.UpdPanelAllergy = ctrl
            ' The content is built through a template. Fields set inside __BuildControl__control3
            ' (imgPhoto, lblPatientName, txtRemarks, DivAlergy and the rest) stay Nothing until
            ' the panel instantiates the template.
            ctrl.ContentTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            ' The ID is what client script and partial-postback responses use to find this panel
            ' in the page.
            ctrl.ID = "UpdPanelAllergy"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblVisitDate() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' The label is left empty, so the admission date text must be set by later code.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("label")
            Me.lblVisitDate = ctrl
            ctrl.ID = "lblVisitDate"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImgVIP() As System.Web.UI.HtmlControls.HtmlImage
            ' Same image, title and alt as divVIP but floated right for the header strip, and
            ' under a separate ID.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlImage = New System.Web.UI.HtmlControls.HtmlImage()
            Me.ImgVIP = ctrl
            ctrl.Src = "../Img/vip.png"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "VIP Patient")
            ctrl.Alt = "alert img"
            ctrl.ID = "ImgVIP"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: right; padding-left: 5px; margin-top: 4px;")
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImgVVIP() As System.Web.UI.HtmlControls.HtmlImage
            ' Header copy of divVVIP. Like ImgVIP, it starts hidden and is independent of its
            ' template counterpart.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlImage = New System.Web.UI.HtmlControls.HtmlImage()
            Me.ImgVVIP = ctrl
            ctrl.Src = "../Img/vvip.png"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "VVIP Patient")
            ctrl.Alt = "alert img"
            ctrl.ID = "ImgVVIP"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "float: right; padding-left: 5px; margin-top: 4px;")
            ctrl.Visible = False
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblTitleDonor() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Header-strip counterpart of lblDonor. It is a label rather than a div, so it sits
            ' inline with the id and name beside it.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("label")
            Me.lblTitleDonor = ctrl
            ctrl.ID = "lblTitleDonor"
            ' Hidden on the server, so no label markup is emitted until code sets Visible to True.
            ctrl.Visible = False
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "blueOvalBox")
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding: 3px;")
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            Donor" & vbCrLf & "        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblid() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' No child content is added, so the label renders as an empty open and close tag pair
            ' until text is assigned.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("label")
            Me.lblid = ctrl
            ctrl.ID = "lblid"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "BlueRoundBox")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblname() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Like lblid, it starts with no children; only its class differs.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("label")
            Me.lblname = ctrl
            ctrl.ID = "lblname"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "RedRoundBox")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllbldob() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Holds only whitespace and has no class, unlike lblid and lblname beside it.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("label")
            Me.lbldob = ctrl
            ctrl.ID = "lbldob"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblAge() As System.Web.UI.HtmlControls.HtmlGenericControl
            ' Same shape as lbldob. The age text must come from later code.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("label")
            Me.lblAge = ctrl
            ctrl.ID = "lblAge"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlOpConsult() As System.Web.UI.HtmlControls.HtmlForm
            ' With no Method or Action set, the form renders with method post and posts back to
            ' this page.
            Dim ctrl As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
            Me.OpConsult = ctrl
            ' This ID is the one the form renders with; the render delegate reaches the form by
            ' position, not by ID.
            ctrl.ID = "OpConsult"
            Dim scriptManagerControl As System.Web.UI.ScriptManager
            Dim vvipImage As System.Web.UI.HtmlControls.HtmlImage
            Dim titleDonorLabel, idLabel, nameLabel, dobLabel, ageLabel, menuSection, closeButtonDiv, rightPanelDiv, confirmationDiv As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim progress As System.Web.UI.UpdateProgress
            Dim allergyPanel As System.Web.UI.UpdatePanel
            Dim visitDateLabel As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim vipImage As System.Web.UI.HtmlControls.HtmlImage
            ' The form's children are added in the order below, and that order is the order of the
            ' page body inside the form.
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    "))
            ' The ScriptManager is placed first in the form, ahead of updateProgress1 and
            ' UpdPanelAllergy, which both need it to exist.
            scriptManagerControl = Me.__BuildControlScriptManager1()
            parser.AddParsedSubObject(scriptManagerControl)
            ' Slice 869..1280 (869 + 411), continuing from the end of the template slice.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(869, 411, True))
            menuSection = Me.__BuildControlmenuContainer()
            parser.AddParsedSubObject(menuSection)
            ' Slice 1280..1961 (1280 + 681). The render delegate starts reading at 1961, where
            ' this one ends.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1280, 681, True))
            closeButtonDiv = Me.__BuildControlDivRightCloseButton()
            parser.AddParsedSubObject(closeButtonDiv)
            ' divDictionary is plain markup with an empty style attribute. Server code cannot
            ' reach it.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            <div id=""divDictionary"" style="""" class=""LGShadow LGBorder"">" & vbCrLf & "            </div>" & vbCrLf & "            "))
            ' Its content uses resource offset 0 even though it is added after the 869 and 1280
            ' slices. The resource layout does not follow the order in which this method adds
            ' controls.
            rightPanelDiv = Me.__BuildControldivRightPanel()
            parser.AddParsedSubObject(rightPanelDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            "))
            confirmationDiv = Me.__BuildControldivconfirmation()
            parser.AddParsedSubObject(confirmationDiv)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            "))
            ' The progress control sits outside UpdPanelAllergy, so its own markup is not replaced
            ' when the panel refreshes.
            progress = Me.__BuildControlupdateProgress1()
            parser.AddParsedSubObject(progress)
            ' DivPatientInfo wraps the UpdatePanel and the admission-date block. The visit date
            ' label sits outside the panel, so partial postbacks do not refresh it.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            <div id=""DivPatientInfo"" style=""margin-top: 32px;"">" & vbCrLf & "                "))
            allergyPanel = Me.__BuildControlUpdPanelAllergy()
            ' Only the content of this panel is replaced on a partial postback. Everything else
            ' built in this method stays as first rendered.
            parser.AddParsedSubObject(allergyPanel)
            ' Opens divVisitInfo inside DivPatientInfo. The literal after lblVisitDate closes it
            ' together with the enclosing divs.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                <br />" & vbCrLf & "                <div id=""divVisitInfo"" title=""Admission Date"">" & vbCrLf & "                    "))
            visitDateLabel = Me.__BuildControllblVisitDate()
            parser.AddParsedSubObject(visitDateLabel)
            ' The header strip (divPantientInfoTop) repeats the VIP/VVIP and donor markers and the
            ' id, name, birth date and age beside the template's own copies. Each pair uses
            ' separate IDs, so both copies must be set to agree.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "    </div>" & vbCrLf & "    <div id=""divPantientInfoTop"" style=""position: absolute; top: 6px; right: 160px; z-index: 30;" & vbCrLf & "        font-size: 14px; display: block;"">" & vbCrLf & "        "))
            ' ImgVIP, ImgVVIP, lblTitleDonor, lblid, lblname, lbldob and lblAge sit outside
            ' UpdPanelAllergy. A partial postback of that panel does not re-render them; they
            ' change only on a full postback.
            vipImage = Me.__BuildControlImgVIP()
            parser.AddParsedSubObject(vipImage)
            ' The literals between the header controls are whitespace or &nbsp; entities that
            ' space the markers apart on one line.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
            vvipImage = Me.__BuildControlImgVVIP()
            parser.AddParsedSubObject(vvipImage)
            ' Two non-breaking spaces separate the VIP images from the donor label; single ones
            ' follow between the later labels.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        &nbsp; &nbsp;" & vbCrLf & "        "))
            titleDonorLabel = Me.__BuildControllblTitleDonor()
            parser.AddParsedSubObject(titleDonorLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        &nbsp;" & vbCrLf & "        "))
            idLabel = Me.__BuildControllblid()
            parser.AddParsedSubObject(idLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        &nbsp;" & vbCrLf & "        "))
            nameLabel = Me.__BuildControllblname()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        &nbsp;" & vbCrLf & "        "))
            dobLabel = Me.__BuildControllbldob()
            parser.AddParsedSubObject(dobLabel)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        &nbsp;" & vbCrLf & "        "))
            ageLabel = Me.__BuildControllblAge()
            parser.AddParsedSubObject(ageLabel)
            ' Closes divPantientInfoTop, the last markup inside the form.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As ns_patientmenu_aspx)
            ' Runs before any control is created, so culture settings made in an InitializeCulture
            ' override are already in effect while the builders run.
            Me.InitializeCulture()
            ' Building the form builds the whole tree beneath it, except template contents, which
            ' wait until their containers instantiate them.
            Dim form As System.Web.UI.HtmlControls.HtmlForm = Me.__BuildControlOpConsult()
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(form)
            ' From here on the page renders only through __Render__control1, which writes the
            ' static markup and the request values and renders the form itself.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the page in a fixed order: resource slice, request value, resource slice, and so
        ''' on, then the form, then the closing body and html tags. The script text assumes this
        ''' order.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' Static markup comes from this page's string resource as (offset, length) slices laid
            ' end to end: 1961 + 3789 = 5750, 5750 + 3291 = 9041, 9041 + 2695 = 11736, 11736 +
            ' 6342 = 18078. Changing one slice's length shifts the offset of every slice after it.
            Me.WriteUTF8ResourceString(__w, 1961, 3789, False)
            ' Each request value is written inside a single-quoted script string, so it is passed
            ' through JavaScriptStringEncode first. Quotes and backslashes come out escaped, and a
            ' missing parameter is written as an empty string.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("frm")))
            ' The last argument marks a slice as ASCII-only. The first slice is passed False so it
            ' is decoded as full UTF-8; passing True for a slice with non-ASCII bytes would garble
            ' those characters.
            Me.WriteUTF8ResourceString(__w, 5750, 3291, True)
            ' pt_no is written into the script text that follows the 5750..9041 slice, which
            ' supplies the opening quote.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("pt_no")))
            Me.WriteUTF8ResourceString(__w, 9041, 2695, True)
            ' The CallFrom value lands between the quote left open by the 9041..11736 slice and
            ' the quote written next.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            ' This text closes the CallFrom string and compares it with "NS". Only that branch
            ' adds CallFrom=NS&Page=NS&ExtPage=Y to the patientrecord.aspx URL.
            __w.Write("' == ""NS"") {" & vbCrLf & "                    url = '../pr/patientrecord.aspx?pt_no=' + '")
            ' pt_no is read from Request again rather than stored. It yields the same value as the
            ' earlier write, because the request does not change during render.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("pt_no")))
            __w.Write("' + '&ipno=' + '")
            ' ipno, DoCode and AdmitDate are each wrapped as a quoted string and joined with + in
            ' the emitted script.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("ipno")))
            __w.Write("' + '&DoCode=' + '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            __w.Write("' + '&AdmitDate=' + '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("AdmitDate")))
            ' The other branch builds the same pt_no, ipno, DoCode and AdmitDate query. Its tail
            ' comes from the resource slice that follows.
            __w.Write("' + '&CallFrom=NS&Page=NS' + '&ExtPage=Y';" & vbCrLf & "                } else {" & vbCrLf & "                    url = '../pr/patientrecord.aspx?pt_no=' + '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("pt_no")))
            __w.Write("' + '&ipno=' + '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("ipno")))
            __w.Write("' + '&DoCode=' + '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            __w.Write("' + '&AdmitDate=' + '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("AdmitDate")))
            ' The 11736..18078 slice also supplies the text that ends the else branch started
            ' above.
            Me.WriteUTF8ResourceString(__w, 11736, 6342, True)
            ' Request lookups ignore case, so "IpNo" reads the same parameter as "ipno" above.
            ' Request(...) checks the query string, then the form, cookies and server variables.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("IpNo")))
            ' The last slice, ending at 18078 + 5434 = 23512, holds the markup between the IpNo
            ' value and the form.
            Me.WriteUTF8ResourceString(__w, 18078, 5434, True)
            ' Controls(0) is the form, the only child added to the page in __BuildControlTree.
            ' Adding a control to the page ahead of it would change what is rendered here, between
            ' the head and the closing body tag.
            parameterContainer.Controls(0).RenderControl(__w)
            ' body and html are closed here, after the form, so the form is the last content in
            ' the body.
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first; the resource pointer and control tree are set up
            ' after it.
            MyBase.FrameworkInitialize()
            ' This must run before the tree is built. CreateResourceBasedLiteralControl and
            ' WriteUTF8ResourceString both read slices of this resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            ' The tree is built on every request, because each page instance is new.
            Me.__BuildControlTree(Me)
            ' Each instance registers the same shared dependency object, built once in the
            ' constructor.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for later reads of the Request collections. The
            ' Request(...) reads in __Render__control1 are checked on first access, and a value
            ' that fails validation raises HttpRequestValidationException during render.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed constant rather than computing anything from this class's members.
            Return -972080556
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Adds nothing to the base request handling.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
