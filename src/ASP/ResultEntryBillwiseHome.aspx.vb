' Builds the server-side control tree and markup for a bill-wise lab result entry page that is
' displayed inside a master page. On first construction the constructor reads the page's string
' resource and builds its list of file dependencies, and stores both in shared fields for every
' later instance in the AppDomain. FrameworkInitialize then points the page at that resource,
' builds the tree through __BuildControlTree and registers the dependencies. __BuildControlTree
' gives the master two content templates. One writes script text containing today's date at render
' time. The other holds a confirmation dialog, a progress message and the UpdHome panel with the
' date range, search, filter and print-block controls. Each builder creates one control, assigns
' it to the matching inherited member and appends it to its parent in markup order, between
' literal or resource text.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class served for the bill-wise result entry URL. The page logic is inherited from
    ''' LR_ResultEntryBillwiseHome, and this class adds the construction of the control tree.
    ''' Implementing IRequiresSessionState gives read-write session access. ASP.NET then holds the
    ''' session's exclusive lock for the whole request, so concurrent requests from one session run
    ''' one after another.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class labresult_resultentrybillwisehome_aspx
        Inherits Global.LR_ResultEntryBillwiseHome
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Set once the constructor has filled the two fields below. Later instances in the same
        ''' AppDomain skip the resource read and the dependency list and reuse the shared values.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource. FrameworkInitialize passes it to
        ''' SetStringResourcePointer, and every offset and length given to WriteUTF8ResourceString
        ''' and CreateResourceBasedLiteralControl indexes into it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the eight files this page depends on. Each instance registers it in
        ''' FrameworkInitialize, so ASP.NET tracks changes to any of them.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets the virtual path on every instance. It fills the shared resource and dependency
        ''' fields only while __initialized is False. The script timeout is assigned outside that
        ''' guard, so each new instance writes it again.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/LabResult/ResultEntryBillwiseHome.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' VB array bounds are inclusive, so dependencies(7) has eight slots, indexes 0 to
                ' 7, matching the eight assignments below. Adding a file means raising the bound
                ' as well as adding an assignment, or the new index overflows the array.
                Dim dependencies(7) As String
                dependencies(0) = "~/LabResult/ResultEntryBillwiseHome.aspx"
                dependencies(1) = "~/LabResult/LabResultHome.master"
                dependencies(2) = "~/LabResult/LabResultHome.master.vb"
                dependencies(3) = "~/UIComponents/Alerts.ascx"
                dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
                dependencies(5) = "~/UIComponents/ToolBar.ascx"
                dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
                dependencies(7) = "~/LabResult/ResultEntryBillwiseHome.aspx.vb"
                ' The paths are wrapped once here, and the wrapped object is kept in the shared
                ' field for reuse by every instance.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set last, after both shared fields have their values, so a later constructor
                ' skips the block only once the data it relies on exists.
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so 30000000 seconds is about 347 days
            ' (30000000 / 86400). It is set through the server utility of each new instance, not
            ' once per AppDomain.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops ASP.NET from binding handlers such as Page_Load by method name.
        ''' Page events must be hooked explicitly, for example with Handles in the base class, or
        ''' they never run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The head content adds no child controls. It registers a render delegate, so
        ''' __RenderContent1 writes its output directly at render time, and none of that text exists
        ''' as a control that could be found or changed on postback.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal __ctrl As Control)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderContent1))
        End Sub

        ''' <summary>
        ''' Writes the head content in four steps: a resource chunk, today's date, a script
        ''' fragment, then the date again and a second resource chunk. The literal between the two
        ''' dates closes one JavaScript string and statement and opens a val(' call on
        ''' #txtSelectedDate. The first chunk must therefore end inside an open quote, and the
        ''' second chunk must begin by closing one. The date comes from the server clock when the
        ''' page renders, not from the browser.
        ''' </summary>
        Private Sub __RenderContent1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' The resource ranges are contiguous: each offset is the previous offset plus its
            ' length. For example 0 + 2614 gives 2614 at the next call, and 2614 + 1775 gives
            ' 4389, which is used further down. Changing one length shifts every later offset.
            Me.WriteUTF8ResourceString(__w, 0, 2614, True)
            ' dd MMM yyyy gives a two-digit day, the abbreviated month name and a four-digit year.
            ' The month name follows the current culture, which InitializeCulture may have
            ' changed.
            __w.Write(DateTime.Today.ToString("dd MMM yyyy"))
            __w.Write("');" & vbCrLf & vbCrLf & "            $('#txtSelectedDate').val('")
            ' In a custom .NET format the / is replaced by the culture's date separator, not
            ' written as a literal slash. Under a culture with a different separator, the value
            ' placed in #txtSelectedDate changes with it.
            __w.Write(DateTime.Today.ToString("dd/MM/yyyy"))
            ' Starts at 2614, where the first chunk ended, and runs 1775 characters up to offset
            ' 4389.
            Me.WriteUTF8ResourceString(__w, 2614, 1775, True)
        End Sub

        ''' <summary>
        ''' Free-text cancel reason inside the DivConfrm dialog. It sits outside UpdHome, so
        ''' asynchronous postbacks of that panel do not re-render it. MaxLength 50 only emits the
        ''' maxlength attribute: the browser enforces the limit, and the server does not trim posted
        ''' text to 50.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtCancelReason() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            ' Each builder assigns its new control to the inherited member before returning it.
            ' Page logic can reach the control by name only after the builder has run; until then
            ' the member is Nothing.
            Me.txtCancelReason = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtCancelReason"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 63%;")
            ctrl.MaxLength = 50
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return ctrl
        End Function

        ''' <summary>
        ''' Drop-down counterpart to txtCancelReason, shown under a second Cancel Reason heading. No
        ''' items are declared here, so the list is empty unless the page logic fills it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlddlCancelreason() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.ddlCancelreason = ctrl
            ctrl.TemplateControl = Me
            ' The stylesheet skin is applied before the ID and attributes are set. The explicit
            ' style and class below therefore override anything the skin supplies for a
            ' DropDownList.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlCancelreason"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 74%; padding: 1px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the progress template with one fixed processing message. It runs only when the
        ''' UpdateProgress instantiates its template through the CompiledTemplateBuilder, and it
        ''' adds a single literal to the container it is given.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlLoadMessageTemplate(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divNormalMessage"" style=""position: absolute; width: 95%;"">" & vbCrLf & "                Processing.. Please Wait..." & vbCrLf & "            </div>" & vbCrLf & "        "))
        End Sub

        ''' <summary>
        ''' Progress indicator tied to UpdHome by ID: it shows its template only while an
        ''' asynchronous postback of that panel is in progress. The string must equal the ID set in
        ''' __BuildControlUpdHome, so renaming the panel means renaming it here too.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim ctrl As UpdateProgress = New UpdateProgress()
            Me.divLoadMessage = ctrl
            ctrl.TemplateControl = Me
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlLoadMessageTemplate))
            ctrl.ID = "divLoadMessage"
            ctrl.AssociatedUpdatePanelID = "UpdHome"
            Return ctrl
        End Function

        ''' <summary>
        ''' Button hidden with display: none. It still renders under its ID, so client script can
        ''' find and click it even though the user cannot see it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtntempLoadHome() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.BtntempLoadHome = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "BtntempLoadHome"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Same pattern as BtntempLoadHome, plus the NewButton class. In the panel it is placed
        ''' after the divLoadStatus literal, not next to BtntempLoadHome.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnLoadHome() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.BtnLoadHome = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "BtnLoadHome"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' From-date box for the range shown in DivResultVerification. tabindex 1 puts it first in
        ''' keyboard order, ahead of txtTdate at 2. autocomplete off stops the browser offering
        ''' earlier entries. No value is set here, so the box renders empty until script or page
        ''' logic fills it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtFdate() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtFdate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtFdate"
            ctrl.Name = "txtFDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Based on bill date")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 70px; margin-left: -30px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "1")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            Return ctrl
        End Function

        ''' <summary>
        ''' To-date box, built like txtFdate but second in tab order with tabindex 2.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtTdate() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtTdate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtTdate"
            ctrl.Name = "txtTDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Based on bill date")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 70px; margin-left: -30px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "2")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            Return ctrl
        End Function

        ''' <summary>
        ''' Show button of the date range. A type=button input does not submit the form on its own,
        ''' so its action has to be wired through script or a server handler in the base class.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnshow() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnshow = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnshow"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.Value = "Show"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Based on bill/entry date")
            Return ctrl
        End Function

        ''' <summary>
        ''' Date-range strip placed absolutely at 10.5% from the top and 10% from the left. Children
        ''' are appended in render order: From label, txtFdate, To label, txtTdate, whitespace,
        ''' btnshow. Moving an AddParsedSubObject call moves that element in the output.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDivResultVerification() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.DivResultVerification = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivResultVerification"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 49%; position: absolute; top: 10.5%;" & vbCrLf & "                left: 10%;")
            Dim fromDate As HtmlInputText
            Dim toDate As HtmlInputText
            Dim showButton As HtmlInputButton
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <span id="""" class="""" style=""cursor: default; margin-left: 10px; font-size: 12px;" & vbCrLf & "                    padding-right: 30px; font-weight: bold; color: #187DDB;"">From</span>" & vbCrLf & "                "))
            fromDate = Me.__BuildControltxtFdate()
            parser.AddParsedSubObject(fromDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <span id="""" class="""" style=""cursor: default; margin-left: 10px; font-size: 12px;" & vbCrLf & "                    padding-right: 30px; font-weight: bold; color: #187DDB;"">To</span>" & vbCrLf & "                "))
            toDate = Me.__BuildControltxtTdate()
            parser.AddParsedSubObject(toDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            showButton = Me.__BuildControlbtnshow()
            parser.AddParsedSubObject(showButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden input whose value is posted back with the form and restored on the server. It and
        ''' the next two hidden fields render directly after DivResultVerification inside UpdHome.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidLabBackDays() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidLabBackDays = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidLabBackDays"
            Return ctrl
        End Function

        ''' <summary>
        ''' Another hidden input carried through postbacks. Nothing here gives it a value, so it
        ''' starts empty.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnSMSParam() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnSMSParam = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnSMSParam"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden input, empty at build time, posted with the form like the two before it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnCancelReasonParam() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnCancelReasonParam = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnCancelReasonParam"
            Return ctrl
        End Function

        ''' <summary>
        ''' Selector that opens the DivDashBoardOP heading. No options are declared, so it renders
        ''' empty unless they are added elsewhere.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcmbWiseSelection() As HtmlSelect
            Dim ctrl As HtmlSelect = New HtmlSelect()
            Me.cmbWiseSelection = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "cmbWiseSelection"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 12%;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Bill number search box. When it loses focus, the browser calls the client function
        ''' GetBIllNumber with the input element. pasteable is a custom attribute that is written
        ''' into the markup unchanged and has no meaning to ASP.NET.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtID() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtID = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtID"
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "true")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "GetBIllNumber(this);")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 14%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Bill #")
            Return ctrl
        End Function

        ''' <summary>
        ''' First option of cmbType. Its value is empty, so leaving --Type-- selected posts an empty
        ''' string rather than a type code.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTypeItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = ""
            item.Text = "--Type--"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCashItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "C"
            item.Text = "Cash"
            Return item
        End Function

        ''' <summary>
        ''' Posts M for Complimentary. The letter does not follow the first letter of the text, so
        ''' it cannot be derived from the label.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlComplimentaryItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "M"
            item.Text = "Complimentary"
            Return item
        End Function

        ''' <summary>
        ''' Posts R for Credit. OP-Credit uses O, so the two credit kinds stay distinct.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCreditItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "R"
            item.Text = "Credit"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlInpatientItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "I"
            item.Text = "Inpatient"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlOpCreditItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "O"
            item.Text = "OP-Credit"
            Return item
        End Function

        ''' <summary>
        ''' Type filter hidden by display: none. Options are appended in a fixed order, so index 0
        ''' is the empty placeholder and indexes 1 to 5 are Cash, Complimentary, Credit, Inpatient
        ''' and OP-Credit. Reordering the calls below shifts those indexes.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcmbType() As HtmlSelect
            Dim ctrl As HtmlSelect = New HtmlSelect()
            Me.cmbType = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "cmbType"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 7%; display: none;")
            Dim typeItem As ListItem = Me.__BuildControlTypeItem()
            Dim cashItem As ListItem
            Dim complimentaryItem As ListItem
            Dim creditItem As ListItem
            Dim inpatientItem As ListItem
            Dim opCreditItem As ListItem
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(typeItem)
            cashItem = Me.__BuildControlCashItem()
            parser.AddParsedSubObject(cashItem)
            complimentaryItem = Me.__BuildControlComplimentaryItem()
            parser.AddParsedSubObject(complimentaryItem)
            creditItem = Me.__BuildControlCreditItem()
            parser.AddParsedSubObject(creditItem)
            inpatientItem = Me.__BuildControlInpatientItem()
            parser.AddParsedSubObject(inpatientItem)
            opCreditItem = Me.__BuildControlOpCreditItem()
            parser.AddParsedSubObject(opCreditItem)
            Return ctrl
        End Function

        ''' <summary>
        ''' Clinic selector with no declared options. Visible True is the default. Setting it to
        ''' False would leave the control out of the output entirely, not just hide it, so script
        ''' looking for it would find nothing.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcmbClinic() As HtmlSelect
            Dim ctrl As HtmlSelect = New HtmlSelect()
            Me.cmbClinic = ctrl
            ctrl.TemplateControl = Me
            ctrl.Visible = True
            ctrl.ID = "cmbClinic"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 15%;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Search image. ApplyStyleSheetSkin runs before CssClass and the other assignments, so
        ''' those win over the skin. ImageUrl starts with ~, which ASP.NET resolves against the
        ''' application root when rendering. The imgAdvSearch literal next to it uses ../img,
        ''' relative to the page URL instead.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearchVeri() As WebControls.Image
            Dim ctrl As WebControls.Image = New WebControls.Image()
            Me.btnSearchVeri = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "NewButton"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "top: 8px;")
            ctrl.ImageUrl = "~/img/search.png"
            ctrl.ID = "btnSearchVeri"
            Return ctrl
        End Function

        ''' <summary>
        ''' Panel hidden with display: none that holds only whitespace. Anything shown in it must be
        ''' inserted by script or page logic.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivNurseStationSel() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divNurseStationSel = ctrl
            ctrl.ID = "divNurseStationSel"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow  divNurseStationSel")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "left: 9px; border-left-width: 2px; border-left-style: solid; border-left-color: #37A800;" & vbCrLf & "                                display: none;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden button inside DivNurseStation. Its value text is set to button, which the user
        ''' never sees while display: none applies.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBTNprocessSearch() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.BTNprocessSearch = ctrl
            ctrl.ID = "BTNprocessSearch"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.Value = "button"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field sitting with the nurse station controls, posted with the form like the
        ''' other hidden inputs.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnNSCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnNSCode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnNSCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Nurse station block, placed absolutely 30px above its flow position and 75% from the
        ''' left. Its three controls must stay between the opening resource text and the closing
        ''' literal below. A control appended after that closing literal would render outside the
        ''' span.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDivNurseStation() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.DivNurseStation = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivNurseStation"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: -30px; margin-left: 75%;" & vbCrLf & "                        position: absolute; display: block;")
            Dim nurseStationSel As HtmlGenericControl
            Dim processSearch As HtmlInputButton
            Dim nsCode As HtmlInputHidden
            Dim parser As IParserAccessor = ctrl
            ' Offset 4389, 174 characters long, ending at 4563 where the next range starts.
            ' This resource text opens a span that the literal after hdnNSCode closes.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4389, 174, True))
            nurseStationSel = Me.__BuildControldivNurseStationSel()
            parser.AddParsedSubObject(nurseStationSel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            processSearch = Me.__BuildControlBTNprocessSearch()
            parser.AddParsedSubObject(processSearch)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            nsCode = Me.__BuildControlhdnNSCode()
            parser.AddParsedSubObject(nsCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </span>&nbsp;&nbsp;" & vbCrLf & "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Patient name search box. The AdvContent class it shares with the doctor, customer,
        ''' insurance, test name and policy boxes lets script treat them as one group.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtPatName() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtPatName = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtPatName"
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "true")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AdvContent Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 0px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Pat Name")
            Return ctrl
        End Function

        ''' <summary>
        ''' Doctor search box. The hidden hidDocCode field is appended right after it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtDoctor() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtDoctor = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtDoctor"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AdvContent Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Doctor")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden companion placed after txtDoctor, empty at build time and posted with the form.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidDocCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidDocCode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDocCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Customer search box, followed in markup by hidCustCode.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtCust() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtCust = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtCust"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AdvContent Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Customer")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field after txtCust, posted with the form.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidCustCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidCustCode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCustCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Insurance search box, followed in markup by hidInsCode.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtInsu() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtInsu = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtInsu"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AdvContent Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Insurance")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field after txtInsu, posted with the form.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidInsCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidInsCode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidInsCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Test name search box, followed in markup by hidTestCode.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtTestName() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtTestName = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtTestName"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AdvContent Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Test Name")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field after txtTestName, posted with the form.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidTestCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidTestCode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidTestCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Policy number box, the last advanced search input. It carries the same pasteable
        ''' attribute as txtID and txtPatName.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtPolNum() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtPolNum = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtPolNum"
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "true")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AdvContent Search")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Policy#")
            Return ctrl
        End Function

        ''' <summary>
        ''' Reason text area. maxlength 99 is passed through as a raw attribute, so only the browser
        ''' stops input at 99 characters. The server accepts whatever is posted.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtReason() As HtmlTextArea
            Dim ctrl As HtmlTextArea = New HtmlTextArea()
            Me.txtReason = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "txtReason"
            CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "99")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 97%; font-weight: bold;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Checkbox whose state round-trips on postback. A browser sends nothing for an unchecked
        ''' box, and HtmlInputCheckBox reads that as Checked False.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlchkApplayToAllResutlSameBill() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkApplayToAllResutlSameBill = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkApplayToAllResutlSameBill"
            Return ctrl
        End Function

        ''' <summary>
        ''' Save button of the print-block section, visible from the start, unlike btnUblockprint.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSaveBlockprint() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnSaveBlockprint = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.ID = "btnSaveBlockprint"
            ctrl.Value = "Save"
            Return ctrl
        End Function

        ''' <summary>
        ''' Button labelled UnBLock that starts hidden. Its display: none must be cleared by script
        ''' or page logic before the user can use it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnUblockprint() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnUblockprint = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.ID = "btnUblockprint"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            ctrl.Value = "UnBLock"
            Return ctrl
        End Function

        ''' <summary>
        ''' Cancel button of the print-block section, placed after btnUblockprint and a run of
        ''' non-breaking spaces.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnCancel() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnCancel = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            ctrl.ID = "btnCancel"
            ctrl.Value = "Cancel"
            Return ctrl
        End Function

        ''' <summary>
        ''' The six hidden fields from here on are appended in a row after btnCancel. Their order
        ''' only affects their position in the markup.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidBmcSlno() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidBmcSlno = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBmcSlno"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field posted with the form, empty at build time.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidBmcCnt() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidBmcCnt = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidBmcCnt"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field posted with the form, empty at build time.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidpdCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidpdCode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidpdCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field posted with the form, empty at build time.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidPtNo() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidPtNo = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidPtNo"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field posted with the form, empty at build time.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidTestPdCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidTestPdCode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidTestPdCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Last hidden field in the panel. It is followed directly by the resource chunk that ends
        ''' the UpdHome content.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidbtn() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidbtn = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidbtn"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the UpdHome content when the panel instantiates its template, so every member
        ''' assigned here stays Nothing until then. Controls in this template are re-rendered by
        ''' asynchronous postbacks of UpdHome, while DivConfrm and the progress message outside it
        ''' are not. The resource chunks inserted here carry the surrounding table markup. Control
        ''' order, literal text and offsets therefore have to change together, or tags end up
        ''' unbalanced.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlUpdHomeTemplate(ByVal __ctrl As Control)
            Dim tempLoadHome As HtmlInputButton
            Dim clinic As HtmlSelect
            Dim searchVeri As WebControls.Image
            Dim nurseStation As HtmlGenericControl
            Dim patName As HtmlInputText
            Dim doctor As HtmlInputText
            Dim docCode As HtmlInputHidden
            Dim cust As HtmlInputText
            Dim custCode As HtmlInputHidden
            Dim insu As HtmlInputText
            Dim insCode As HtmlInputHidden
            Dim loadHome As HtmlInputButton
            Dim testName As HtmlInputText
            Dim testCode As HtmlInputHidden
            Dim polNum As HtmlInputText
            Dim reason As HtmlTextArea
            Dim applyToAll As HtmlInputCheckBox
            Dim saveBlockprint As HtmlInputButton
            Dim unblockprint As HtmlInputButton
            Dim cancel As HtmlInputButton
            Dim bmcSlno As HtmlInputHidden
            Dim bmcCnt As HtmlInputHidden
            Dim resultVerification As HtmlGenericControl
            Dim pdCode As HtmlInputHidden
            Dim ptNo As HtmlInputHidden
            Dim testPdCode As HtmlInputHidden
            Dim btnHidden As HtmlInputHidden
            Dim labBackDays As HtmlInputHidden
            Dim smsParam As HtmlInputHidden
            Dim cancelReasonParam As HtmlInputHidden
            Dim wiseSelection As HtmlSelect
            Dim id As HtmlInputText
            Dim type As HtmlSelect
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            tempLoadHome = Me.__BuildControlBtntempLoadHome()
            parser.AddParsedSubObject(tempLoadHome)
            ' divLoadStatus is plain markup, hidden by default, with no server member. Only script
            ' can show it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div id=""divLoadStatus"" class=""divLoadStatus"" style=""display: none;"">" & vbCrLf & "                Refreshing....</div>" & vbCrLf & "            "))
            loadHome = Me.__BuildControlBtnLoadHome()
            parser.AddParsedSubObject(loadHome)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            resultVerification = Me.__BuildControlDivResultVerification()
            parser.AddParsedSubObject(resultVerification)
            ' hidPtNoMail is plain markup with an id but no name. Browsers do not submit a
            ' nameless input, and the server has no member for it, so only script can read its
            ' value.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <input type=""hidden"" id=""hidPtNoMail"" />" & vbCrLf & "            "))
            labBackDays = Me.__BuildControlhidLabBackDays()
            parser.AddParsedSubObject(labBackDays)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            smsParam = Me.__BuildControlhdnSMSParam()
            parser.AddParsedSubObject(smsParam)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            cancelReasonParam = Me.__BuildControlhdnCancelReasonParam()
            parser.AddParsedSubObject(cancelReasonParam)
            ' Opens DivDashBoardOP and an h1. The selectors and the bill box that follow render
            ' inside that heading until later markup closes it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div id=""DivDashBoardOP"" style=""width: 81%; height: 0px;"">" & vbCrLf & "                <h1 style=""height: 37px;"">" & vbCrLf & "                    "))
            wiseSelection = Me.__BuildControlcmbWiseSelection()
            parser.AddParsedSubObject(wiseSelection)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            id = Me.__BuildControltxtID()
            parser.AddParsedSubObject(id)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            type = Me.__BuildControlcmbType()
            parser.AddParsedSubObject(type)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            clinic = Me.__BuildControlcmbClinic()
            parser.AddParsedSubObject(clinic)
            ' imgAdvSearch is a plain img, not a server control, so ASP.NET leaves its relative
            ' src unchanged when rendering.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <img id=""imgAdvSearch"" src=""../img/ArrowDown.png"" style=""top: 8px;"" alt=""Advance Search""" & vbCrLf & "                        class=""NewButton"" title=""Click Here To Advan"" />" & vbCrLf & "                    "))
            searchVeri = Me.__BuildControlbtnSearchVeri()
            parser.AddParsedSubObject(searchVeri)
            ' Offset 4563, 39 characters long, ending at 4602 where the next range starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4563, 39, True))
            nurseStation = Me.__BuildControlDivNurseStation()
            parser.AddParsedSubObject(nurseStation)
            ' Offset 4602 plus 142 gives 4744, the next offset used.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4602, 142, True))
            patName = Me.__BuildControltxtPatName()
            parser.AddParsedSubObject(patName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            doctor = Me.__BuildControltxtDoctor()
            parser.AddParsedSubObject(doctor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            docCode = Me.__BuildControlhidDocCode()
            parser.AddParsedSubObject(docCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            cust = Me.__BuildControltxtCust()
            parser.AddParsedSubObject(cust)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            custCode = Me.__BuildControlhidCustCode()
            parser.AddParsedSubObject(custCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            insu = Me.__BuildControltxtInsu()
            parser.AddParsedSubObject(insu)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            insCode = Me.__BuildControlhidInsCode()
            parser.AddParsedSubObject(insCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            testName = Me.__BuildControltxtTestName()
            parser.AddParsedSubObject(testName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            testCode = Me.__BuildControlhidTestCode()
            parser.AddParsedSubObject(testCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            polNum = Me.__BuildControltxtPolNum()
            parser.AddParsedSubObject(polNum)
            ' Offset 4744 plus 373 gives 5117, the next offset used.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4744, 373, True))
            reason = Me.__BuildControltxtReason()
            parser.AddParsedSubObject(reason)
            ' Closes the table row holding txtReason and opens a new row with a centred div for
            ' the checkbox and buttons. The matching opening tags come from the resource chunk
            ' before txtReason.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                    <tr>" & vbCrLf & "                        <td colspan=""4"">" & vbCrLf & "                            <div style=""width: 50%; margin-left: 21%;"">" & vbCrLf & "                                "))
            applyToAll = Me.__BuildControlchkApplayToAllResutlSameBill()
            parser.AddParsedSubObject(applyToAll)
            ' Offset 5117 plus 284 gives 5401, used at the end of this block.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5117, 284, True))
            saveBlockprint = Me.__BuildControlbtnSaveBlockprint()
            parser.AddParsedSubObject(saveBlockprint)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            unblockprint = Me.__BuildControlbtnUblockprint()
            parser.AddParsedSubObject(unblockprint)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            &nbsp;&nbsp;&nbsp;" & vbCrLf & "                            "))
            cancel = Me.__BuildControlbtnCancel()
            parser.AddParsedSubObject(cancel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            bmcSlno = Me.__BuildControlhidBmcSlno()
            parser.AddParsedSubObject(bmcSlno)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            bmcCnt = Me.__BuildControlhidBmcCnt()
            parser.AddParsedSubObject(bmcCnt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            pdCode = Me.__BuildControlhidpdCode()
            parser.AddParsedSubObject(pdCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            ptNo = Me.__BuildControlhidPtNo()
            parser.AddParsedSubObject(ptNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            testPdCode = Me.__BuildControlhidTestPdCode()
            parser.AddParsedSubObject(testPdCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            btnHidden = Me.__BuildControlhidbtn()
            parser.AddParsedSubObject(btnHidden)
            ' Offset 5401 plus 109 gives 5510, which continues outside the panel.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5401, 109, True))
        End Sub

        ''' <summary>
        ''' UpdatePanel with ID UpdHome, the ID divLoadMessage refers to. Its content is given as a
        ''' template, so the controls inside are created when the panel instantiates it, not in this
        ''' function.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdHome() As UpdatePanel
            Dim ctrl As UpdatePanel = New UpdatePanel()
            Me.UpdHome = ctrl
            ctrl.TemplateControl = Me
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlUpdHomeTemplate))
            ctrl.ID = "UpdHome"
            Return ctrl
        End Function

        ''' <summary>
        ''' Content for DoctorContentPlaceHolder. It is appended in this order: a hidden
        ''' confirmation dialog with two cancel-reason inputs, then resource text, then the progress
        ''' message, then UpdHome, then one closing resource character.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal __ctrl As Control)
            Dim cancelReason As HtmlInputText
            Dim cancelReasonList As DropDownList
            Dim loadMessage As UpdateProgress
            Dim updHomePanel As UpdatePanel
            Dim parser As IParserAccessor = __ctrl
            ' DivConfrm starts hidden with display: none and carries a Confirmation title. The
            ' divCancelReason and divCancelReasonMaster blocks both use the CancelReason class, so
            ' script can tell them apart only by ID.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""DivConfrm"" style=""display: none;"" title=""Confirmation"">" & vbCrLf & "        <div id=""divCancelReason"" class=""CancelReason"">" & vbCrLf & "            Cancel Reason" & vbCrLf & "            "))
            cancelReason = Me.__BuildControltxtCancelReason()
            parser.AddParsedSubObject(cancelReason)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <div id=""divCancelReasonMaster"" class=""CancelReason"">" & vbCrLf & "            Cancel Reason" & vbCrLf & "            "))
            cancelReasonList = Me.__BuildControlddlCancelreason()
            parser.AddParsedSubObject(cancelReasonList)
            ' Offset 5510, 31 characters long, ending at 5541, where the last range starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5510, 31, True))
            loadMessage = Me.__BuildControldivLoadMessage()
            parser.AddParsedSubObject(loadMessage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            updHomePanel = Me.__BuildControlUpdHome()
            parser.AddParsedSubObject(updHomePanel)
            ' Writes the final single character of this content from the resource, after UpdHome.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5541, 1, True))
        End Sub

        ''' <summary>
        ''' Sets the master page, initialises culture, then registers both content templates under
        ''' placeholder names. Those names must match ContentPlaceHolder IDs in
        ''' LabResultHome.master; ASP.NET raises an error when the master is applied if one has no
        ''' match.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As labresult_resultentrybillwisehome_aspx)
            ' MasterPageFile can only be changed up to PreInit. Setting it here, during framework
            ' initialisation, is early enough.
            __ctrl.MasterPageFile = "~/LabResult/LabResultHome.master"
            ' Runs before any content template is built or rendered, so culture settings made
            ' there also govern the month name and date separator in __RenderContent1.
            Me.InitializeCulture()
            Me.AddContentTemplate("MasterHead", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
            Me.AddContentTemplate("DoctorContentPlaceHolder", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent2)))
            Dim parser As IParserAccessor = __ctrl
            ' Only whitespace sits at the page level. With a master page, visible content has to
            ' go in the two templates.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' The order matters. The resource pointer is set before the tree is built, because
        ''' resource-based literals read from it by offset. Dependencies are registered after the
        ''' tree is built, and request validation is switched on last.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Marks Form, QueryString and Cookies for validation. The check runs when a collection
            ' is first read, and input that looks like markup then raises an
            ' HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a constant for this page's control hierarchy. ASP.NET uses the value when
        ''' checking posted view state, so changing it makes view state from earlier renders fail to
        ''' validate.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 849033684
        End Function

        ''' <summary>
        ''' Request entry point. It only forwards the context to the base implementation, which runs
        ''' the page life cycle.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
