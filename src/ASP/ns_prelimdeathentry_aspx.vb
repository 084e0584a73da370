' Builds the server control tree for the preliminary death entry page at
' ~/NS/PrelimDeathEntry.aspx on top of the NS_PrelimDeathEntry base page. For each request the
' framework calls FrameworkInitialize, which points the page at a shared string resource and then
' runs __BuildControlTree. That method assembles the head, then the form with its script manager,
' progress indicator and update panel, interleaving literal markup with server controls in
' document order. Every builder that gives its control an ID also stores it in a field of that
' name inherited from the base page, so the base page's code can read and set patient details,
' hidden state and the entry inputs. The panel's content is built through a template, and a hidden
' button registered as an asynchronous trigger lets partial postbacks refresh it.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Implementing IRequiresSessionState makes read-write session state available to the base
    ''' page's code during each request.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ns_prelimdeathentry_aspx
        Inherits Global.NS_PrelimDeathEntry
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared across all instances in the application domain. The first constructor sets these
        ''' fields, and later page instances reuse the same string resource and dependency list
        ''' instead of reading them again.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's literal markup, which CreateResourceBasedLiteralControl slices by
        ''' offset and length. FrameworkInitialize must point the page at it before the control tree
        ''' is built.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the markup file and code file paths, added to every response in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Setting the virtual path makes relative URLs resolve against ~/NS/. For example, the
            ' style link ../css/NSStyle.css resolves to ~/css/NSStyle.css when the head renders.
            Me.AppRelativeVirtualPath = "~/NS/PrelimDeathEntry.aspx"
            ' Only an instance that finds the flag unset loads the resource and dependencies;
            ' later instances skip straight to the timeout.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) declares an upper bound of 1, so the array holds exactly two
                ' entries: the markup file and its code file.
                Dim dependencies(1) As String
                dependencies(0) = "~/NS/PrelimDeathEntry.aspx"
                dependencies(1) = "~/NS/PrelimDeathEntry.aspx.vb"
                ' Wrapping puts the paths into the form AddWrappedFileDependencies expects, so
                ' each response depends on both files and cached output is dropped when either
                ' changes.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so 30000000 allows a request about 347 days
            ' (30000000 / 86400) before the server stops it.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of Page_Load-style handlers by name, so the
        ''' base page must attach its event handlers explicitly, for example with Handles clauses.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Each style link builder returns a new HtmlLink with rel and type written as plain
        ''' attributes. Its Href is relative to ~/NS/ and is resolved to a client URL when rendered.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPatientRecordStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlNursingStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/NSStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Third stylesheet in the head. Under normal CSS cascade order, its rules override rules
        ''' of equal specificity in the two sheets added before it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlEMRStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Theme stylesheet for jQuery UI widgets. It is the last link added before the first
        ''' resource literal in the head.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlJQueryUIStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' This link is added after the resource literal at offset 0, so it renders after whatever
        ''' markup that slice holds.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDateTimePickerStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/jquery.datetimepicker.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' The title text is added as a literal child, so HtmlTitle renders it inside the head's
        ''' title element.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Preliminary Death Entry"))
            Return title
        End Function

        ''' <summary>
        ''' Assembles the head in a fixed order: four stylesheets, resource markup at offset 0 for
        ''' 457 characters, the date-time picker stylesheet, the title, and then resource markup at
        ''' offset 457 for 9412 characters. The offsets are contiguous: 0 + 457 = 457, and 457 +
        ''' 9412 = 9869, where the panel content's first slice begins.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            ' Exposes the head to the base page through the inherited Head1 field.
            Head1 = head
            head.ID = "Head1"
            Dim link1 As HtmlLink = __BuildControlPatientRecordStyleLink()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(link1)
            Dim link2 As HtmlLink = __BuildControlNursingStyleLink()
            parser.AddParsedSubObject(link2)
            Dim link3 As HtmlLink = __BuildControlEMRStyleLink()
            parser.AddParsedSubObject(link3)
            Dim link4 As HtmlLink = __BuildControlJQueryUIStyleLink()
            parser.AddParsedSubObject(link4)
            ' Literal markup from the string resource, covering characters 0 through 456 (offset
            ' 0, length 457).
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 457, True))
            Dim link5 As HtmlLink = __BuildControlDateTimePickerStyleLink()
            parser.AddParsedSubObject(link5)
            Dim title As HtmlTitle = __BuildControlTitle()
            parser.AddParsedSubObject(title)
            ' The next resource slice starts where the previous one ended and runs to 457 + 9412 =
            ' 9869.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(457, 9412, True))
            Return head
        End Function

        ''' <summary>
        ''' UpdatePanel and UpdateProgress both need a ScriptManager on the page. This one is placed
        ''' first inside the form, so it precedes both.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        ''' <summary>
        ''' Template body for the progress indicator: a static loading message shown while an
        ''' asynchronous postback is pending. Because AssociatedUpdatePanelID is not set, it appears
        ''' for asynchronous postbacks from any update panel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlProgressTemplate(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"" style=""margin-top:40px;"">" & vbCrLf & "                Processing.. Please Wait...</div>" & vbCrLf & "        "))
        End Sub

        ''' <summary>
        ''' The template is passed as a delegate, so the message markup is created only when the
        ''' UpdateProgress instantiates its template.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim progress As New UpdateProgress()
            divLoadMessage = progress
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlProgressTemplate))
            progress.ID = "divLoadMessage"
            Return progress
        End Function

        ''' <summary>
        ''' An input button hidden with display: none, so users cannot click it. UpdatePanel1
        ''' registers its ServerClick event as an asynchronous trigger, so activating it from client
        ''' script causes a partial postback that refreshes the panel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBtncheckActfee() As HtmlInputButton
            Dim button As New HtmlInputButton()
            BtncheckActfee = button
            ' TemplateControl is set to the page so that path resolution and event binding use
            ' this page, even though the button is created inside the panel's template.
            button.TemplateControl = Me
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "BtncheckActfee"
            CType(button, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return button
        End Function

        ''' <summary>
        ''' The patient information divs share one pattern: a bold div holding only whitespace,
        ''' exposed through an inherited field so the base page can set its content on the server.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Patient_ID() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Patient_ID = div
            div.TemplateControl = Me
            div.ID = "Div_Patient_ID"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Dim parser As IParserAccessor = div
            ' Whitespace only. Setting InnerHtml or InnerText later clears the child controls,
            ' which replaces this literal.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Patient_Name() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Patient_Name = div
            div.TemplateControl = Me
            div.ID = "Div_Patient_Name"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                      "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Doctor_Name() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Doctor_Name = div
            div.TemplateControl = Me
            div.ID = "Div_Doctor_Name"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_IP_Number() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_IP_Number = div
            div.TemplateControl = Me
            div.ID = "Div_IP_Number"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Admission_Date() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Admission_Date = div
            div.TemplateControl = Me
            div.ID = "Div_Admission_Date"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                      "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Nursing_Station() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Nursing_Station = div
            div.TemplateControl = Me
            div.ID = "Div_Nursing_Station"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                          "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Room_Type() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Room_Type = div
            div.TemplateControl = Me
            div.ID = "Div_Room_Type"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                      "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Room() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Room = div
            div.TemplateControl = Me
            div.ID = "Div_Room"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Bed_Number() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Bed_Number = div
            div.TemplateControl = Me
            div.ID = "Div_Bed_Number"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return div
        End Function

        ''' <summary>
        ''' The hidden fields below carry values between the browser and the server. On postback,
        ''' each loads the posted value, which replaces the value written here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScCode() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            ScCode = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "ScCode"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdn_inscode() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdn_inscode = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdn_inscode"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdn_CoPayPrsnt() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdn_CoPayPrsnt = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdn_CoPayPrsnt"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDbSlno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnDbSlno = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnDbSlno"
            Return hidden
        End Function

        ''' <summary>
        ''' Unlike its neighbours, this field renders with the value "false" on the first request.
        ''' After a postback, the posted value replaces it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnCancelState() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnCancelState = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnCancelState"
            hidden.Value = "false"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnActionState() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnActionState = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnActionState"
            Return hidden
        End Function

        ''' <summary>
        ''' Both text inputs carry the class Mandatory and a 95% width. The class is markup only;
        ''' nothing in this class checks the input.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDate() As HtmlInputText
            Dim input As New HtmlInputText()
            txtDate = input
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            input.ID = "txtDate"
            CType(input, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(input, IAttributeAccessor).SetAttribute("style", "width:95%;")
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDeclaredby() As HtmlInputText
            Dim input As New HtmlInputText()
            txtDeclaredby = input
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            input.ID = "txtDeclaredby"
            CType(input, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(input, IAttributeAccessor).SetAttribute("style", "width:95%;")
            Return input
        End Function

        ''' <summary>
        ''' The check box's bold label is plain literal text in the surrounding div. Only the check
        ''' box itself is reachable from code, through chkPrelimDeathEntry.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlchkPrelimDeathEntry() As HtmlInputCheckBox
            Dim checkBox As New HtmlInputCheckBox()
            chkPrelimDeathEntry = checkBox
            CType(checkBox, IAttributeAccessor).SetAttribute("type", "checkbox")
            checkBox.ID = "chkPrelimDeathEntry"
            Return checkBox
        End Function

        ''' <summary>
        ''' The div gets no ID and no field, so it renders as a plain div and the base page cannot
        ''' find it by name.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDeathCareDiv() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            div.TemplateControl = Me
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim checkBox As HtmlInputCheckBox = __BuildControlchkPrelimDeathEntry()
            parser.AddParsedSubObject(checkBox)
            parser.AddParsedSubObject(New LiteralControl("<b> Death Care Request" & vbCrLf & "                                </b>" & vbCrLf & "                            "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidDocCode() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidDocCode = hidden
            hidden.TemplateControl = Me
            hidden.ID = "hidDocCode"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        ''' <summary>
        ''' Renders with the value N on the first request. As with the other hidden fields, a posted
        ''' value replaces it on postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidPageMode() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidPageMode = hidden
            hidden.TemplateControl = Me
            hidden.ID = "hidPageMode"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.Value = "N"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidDRSLNO() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidDRSLNO = hidden
            hidden.TemplateControl = Me
            hidden.ID = "hidDRSLNO"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhfdeathcareUser() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hfdeathcareUser = hidden
            hidden.TemplateControl = Me
            hidden.ID = "hfdeathcareUser"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhfDeathCareDate() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hfDeathCareDate = hidden
            hidden.TemplateControl = Me
            hidden.ID = "hfDeathCareDate"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        ''' <summary>
        ''' The theme skin is applied before the explicit settings, so the class, text, style, ID
        ''' and access key set below take precedence over any skin values. As a standard submit
        ''' button inside the update panel, it posts back asynchronously by default.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim button As New Button()
            btSave = button
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me)
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
            button.Text = "Save[Alt+S]"
            CType(button, IAttributeAccessor).SetAttribute("Style", "height: 30px;" & vbCrLf & "                                     width: 100px;")
            button.ID = "btSave"
            ' The access key S matches the Alt+S hint in the button text; browsers activate the
            ' button with their access-key modifier.
            button.AccessKey = "S"
            Return button
        End Function

        ''' <summary>
        ''' Builds the update panel's content template. Resource slices and inline literals
        ''' alternate with server controls in strict document order. The resource offsets continue
        ''' the run begun in the head: 9869+296=10165, 10165+340=10505, 10505+272=10777,
        ''' 10777+357=11134, 11134+431=11565, and the last slice ends at 11565+571=12136. Editing
        ''' the markup shifts all these numbers, so they must change together.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlPanelContent(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The first slice of the panel's markup, at offset 9869 for 296 characters, comes
            ' before the hidden trigger button.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9869, 296, True))
            Dim checkActFeeButton As HtmlInputButton = __BuildControlBtncheckActfee()
            parser.AddParsedSubObject(checkActFeeButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10165, 340, True))
            Dim patientIdDiv As HtmlGenericControl = __BuildControlDiv_Patient_ID()
            parser.AddParsedSubObject(patientIdDiv)
            ' Inline literals close one table cell and open the next, placing a caption and then a
            ' data div. The result is three caption and value pairs per row across three rows.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                         Patient Name" & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                        "))
            Dim patientNameDiv As HtmlGenericControl = __BuildControlDiv_Patient_Name()
            parser.AddParsedSubObject(patientNameDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                         Doctor" & vbCrLf & "         " & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                           "))
            Dim doctorNameDiv As HtmlGenericControl = __BuildControlDiv_Doctor_Name()
            parser.AddParsedSubObject(doctorNameDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td>" & vbCrLf & "                             Ip #" & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                          "))
            Dim ipNumberDiv As HtmlGenericControl = __BuildControlDiv_IP_Number()
            parser.AddParsedSubObject(ipNumberDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                         Admission Date" & vbCrLf & "            " & vbCrLf & "                     </td>" & vbCrLf & "                     <td>" & vbCrLf & "                     "))
            Dim admissionDateDiv As HtmlGenericControl = __BuildControlDiv_Admission_Date()
            parser.AddParsedSubObject(admissionDateDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                     </td>" & vbCrLf & "                    <td>" & vbCrLf & "                        Nursing Station" & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                          "))
            Dim nursingStationDiv As HtmlGenericControl = __BuildControlDiv_Nursing_Station()
            parser.AddParsedSubObject(nursingStationDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                  " & vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                      <td>" & vbCrLf & "                        Room Type" & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                         "))
            Dim roomTypeDiv As HtmlGenericControl = __BuildControlDiv_Room_Type()
            parser.AddParsedSubObject(roomTypeDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                        Room" & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                        "))
            Dim roomDiv As HtmlGenericControl = __BuildControlDiv_Room()
            parser.AddParsedSubObject(roomDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                      Bed" & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                         "))
            Dim bedNumberDiv As HtmlGenericControl = __BuildControlDiv_Bed_Number()
            parser.AddParsedSubObject(bedNumberDiv)
            ' Closes the patient table and its container div. The next three hidden fields sit
            ' outside that table.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & vbCrLf & "            </table>" & vbCrLf & vbCrLf & "        </div>" & vbCrLf & vbCrLf & vbCrLf & "     " & vbCrLf & "            "))
            Dim scCodeHidden As HtmlInputHidden = __BuildControlScCode()
            parser.AddParsedSubObject(scCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim insCodeHidden As HtmlInputHidden = __BuildControlhdn_inscode()
            parser.AddParsedSubObject(insCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim coPayHidden As HtmlInputHidden = __BuildControlhdn_CoPayPrsnt()
            parser.AddParsedSubObject(coPayHidden)
            ' A resource slice at offset 10505 for 272 characters separates the first three hidden
            ' fields from the next three.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10505, 272, True))
            Dim dbSlnoHidden As HtmlInputHidden = __BuildControlhdnDbSlno()
            parser.AddParsedSubObject(dbSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim cancelStateHidden As HtmlInputHidden = __BuildControlhdnCancelState()
            parser.AddParsedSubObject(cancelStateHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim actionStateHidden As HtmlInputHidden = __BuildControlhdnActionState()
            parser.AddParsedSubObject(actionStateHidden)
            ' A resource slice at offset 10777 for 357 characters comes before the date input's
            ' cell.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10777, 357, True))
            Dim dateInput As HtmlInputText = __BuildControltxtDate()
            parser.AddParsedSubObject(dateInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                          Declared By" & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                            "))
            Dim declaredByInput As HtmlInputText = __BuildControltxtDeclaredby()
            parser.AddParsedSubObject(declaredByInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                          "))
            Dim deathCareDiv As HtmlGenericControl = __BuildControlDeathCareDiv()
            parser.AddParsedSubObject(deathCareDiv)
            ' Closes the entry table and its div. The five hidden fields that follow sit outside
            ' the table.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & vbCrLf & "        </div>" & vbCrLf & vbCrLf & "                " & vbCrLf & "                    "))
            Dim docCodeHidden As HtmlInputHidden = __BuildControlhidDocCode()
            parser.AddParsedSubObject(docCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim pageModeHidden As HtmlInputHidden = __BuildControlhidPageMode()
            parser.AddParsedSubObject(pageModeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim drSlnoHidden As HtmlInputHidden = __BuildControlhidDRSLNO()
            parser.AddParsedSubObject(drSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim deathCareUserHidden As HtmlInputHidden = __BuildControlhfdeathcareUser()
            parser.AddParsedSubObject(deathCareUserHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim deathCareDateHidden As HtmlInputHidden = __BuildControlhfDeathCareDate()
            parser.AddParsedSubObject(deathCareDateHidden)
            ' The last two resource slices surround the save button: offset 11134 for 431
            ' characters before it, and offset 11565 for 571 characters after it, ending at 12136.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11134, 431, True))
            Dim saveButton As Button = __BuildControlbtSave()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11565, 571, True))
        End Sub

        ''' <summary>
        ''' The trigger names the button by its ID string, not by reference. If BtncheckActfee is
        ''' renamed without updating this string, the panel cannot find the trigger's control at run
        ''' time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCheckActFeeTrigger() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "BtncheckActfee"
            ' ServerClick is the HtmlInputButton event raised on postback. The trigger makes that
            ' postback asynchronous, so it refreshes UpdatePanel1.
            trigger.EventName = "ServerClick"
            Return trigger
        End Function

        ''' <summary>
        ''' Adds the single trigger to the panel's collection.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlPanelTriggers(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim trigger As AsyncPostBackTrigger = __BuildControlCheckActFeeTrigger()
            __ctrl.Add(trigger)
        End Sub

        ''' <summary>
        ''' The content template is stored as a delegate. The controls inside the panel, and the
        ''' inherited fields their builders set, remain Nothing until the panel instantiates the
        ''' template.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim panel As New UpdatePanel()
            UpdatePanel1 = panel
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlPanelContent))
            panel.ID = "UpdatePanel1"
            ' The height style is written as a plain attribute on the panel's rendered element, where
            ' the framework's UpdatePanel takes attributes (Mono's does not implement IAttributeAccessor).
            Dim panelAttributes As IAttributeAccessor = TryCast(CObj(panel), IAttributeAccessor)
            If panelAttributes IsNot Nothing Then panelAttributes.SetAttribute("style", "height:100%;")
            ' Triggers are attached while the panel is built, before it joins the form.
            __BuildControlPanelTriggers(panel.Triggers)
            Return panel
        End Function

        ''' <summary>
        ''' Builds the server form, which holds the script manager, the progress indicator, an empty
        ''' divErrorMessage container and the update panel, in that order.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPreliminaryDeathEntry() As HtmlForm
            Dim form As New HtmlForm()
            PreliminaryDeathEntry = form
            form.ID = "PreliminaryDeathEntry"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim manager As ScriptManager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "         "))
            Dim progress As UpdateProgress = __BuildControldivLoadMessage()
            parser.AddParsedSubObject(progress)
            ' divErrorMessage is plain markup, not a server control, so only client-side script
            ' can reach it by its id.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "  " & vbCrLf & "                <div id=""divErrorMessage"" style="""">" & vbCrLf & "                </div>" & vbCrLf & "   "))
            Dim panel As UpdatePanel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "      " & vbCrLf & "    <!--SummaryDiv""-->" & vbCrLf & "    "))
            Return form
        End Function

        ''' <summary>
        ''' InitializeCulture runs before any control is created, so any culture set by an override
        ''' applies to everything the builders produce.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As ns_prelimdeathentry_aspx)
            InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            ' The doctype and opening html tag are plain text; the head and form are server
            ' controls placed between literals.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html>" & vbCrLf))
            Dim head As HtmlHead = __BuildControlHead1()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            Dim form As HtmlForm = __BuildControlPreliminaryDeathEntry()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' Order matters here. The string resource pointer must be set before __BuildControlTree,
        ''' because its resource-based literals read from it. File dependencies are attached once
        ''' the tree exists.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput turns on request validation, so potentially dangerous markup in form,
            ' query string or cookie values raises an exception when those collections are read.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed value that identifies this page class to the framework; the value is not
        ''' computed at run time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1121092226
        End Function

        ''' <summary>
        ''' Only forwards to the base implementation, which runs the page life cycle, including
        ''' FrameworkInitialize.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
