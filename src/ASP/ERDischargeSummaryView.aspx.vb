' Builds a page from a fixed set of spans, labels, text boxes, hidden inputs and divs, then
' renders it by writing stored markup chunks, request values encoded as JavaScript string
' literals, and those controls by position. The constructor fills shared per-type state, a string
' resource and a file dependency list, once. FrameworkInitialize hands that state to each instance
' and then builds the control tree. The render delegate reaches children by index, so it depends
' on the exact order in which __BuildControlTree adds them. Request values such as DoCode, Type,
' pt_no, VisitNo and VisitDate feed script URLs for AjaxRequest.aspx and PrintPreview.aspx.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class emr_erdischargesummaryview_aspx
    Inherits Global.EMR_ERDischargeSummaryView
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared by every instance of the page: the first constructor sets it, and later instances
    ''' skip the resource read and dependency setup.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the page's string resource; the offset and length pairs in __Render__control1 index
    ''' into it after FrameworkInitialize points the instance at it.
    ''' </summary>
    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/EMR/ERDischargeSummaryView.aspx"
        ' Only the first construction reads the resource and wraps dependencies; the results stay
        ' in shared fields for all later requests.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' In VB the bound 1 gives a two-element array, one slot for the markup file and one
            ' for its code file.
            Dim dependencies(1) As String
            dependencies(0) = "~/EMR/ERDischargeSummaryView.aspx"
            dependencies(1) = "~/EMR/ERDischargeSummaryView.aspx.vb"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' Set on every construction, outside the once-only block, so each request gets this
        ' timeout.
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            ' False means the framework does not bind Page_Load-style methods by name, so handlers
            ' must be attached another way.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each builder assigns the new control to the page field of the same name before returning it,
    ''' so page code can reach it; this one becomes child index 0.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlspnDate() As HtmlGenericControl
        Dim control As New HtmlGenericControl("span")
        spnDate = control
        CType(control, IAttributeAccessor).SetAttribute("style", "padding-left: 5px; color: rgb(248, 248, 6);")
        control.ID = "spnDate"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlspnDocCaption() As HtmlGenericControl
        Dim control As New HtmlGenericControl("span")
        spnDocCaption = control
        control.ID = "spnDocCaption"
        Dim parser As IParserAccessor = control
        ' The fixed caption text is its only child, so it renders between the date span and the
        ' doctor span.
        parser.AddParsedSubObject(New LiteralControl("Doctor :"))
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlspnDoctor() As HtmlGenericControl
        Dim control As New HtmlGenericControl("span")
        spnDoctor = control
        CType(control, IAttributeAccessor).SetAttribute("style", "padding-left: 5px; color: rgb(248, 248, 6);")
        control.ID = "spnDoctor"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControldivViewVisitDates() As HtmlGenericControl
        ' Gets a scrolling, shadowed box whose only content at build time is a whitespace literal.
        Dim control As New HtmlGenericControl("div")
        divViewVisitDates = control
        control.ID = "divViewVisitDates"
        CType(control, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
        CType(control, IAttributeAccessor).SetAttribute("style", "overflow-y: scroll;")
        Dim parser As IParserAccessor = control
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControllblsummaryon() As HtmlGenericControl
        Dim control As New HtmlGenericControl("label")
        lblsummaryon = control
        control.ID = "lblsummaryon"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControllblFrom() As HtmlGenericControl
        Dim control As New HtmlGenericControl("label")
        lblFrom = control
        control.ID = "lblFrom"
        ' lblFrom and lblTo carry bold yellow styling, while the summary labels next to them have
        ' none.
        CType(control, IAttributeAccessor).SetAttribute("style", "font-weight: bold; color: rgb(248, 248, 6);")
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControllblsummaryTo() As HtmlGenericControl
        Dim control As New HtmlGenericControl("label")
        lblsummaryTo = control
        control.ID = "lblsummaryTo"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControllblTo() As HtmlGenericControl
        Dim control As New HtmlGenericControl("label")
        lblTo = control
        control.ID = "lblTo"
        CType(control, IAttributeAccessor).SetAttribute("style", "font-weight: bold; color: rgb(248, 248, 6);")
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtFrom() As HtmlInputText
        Dim control As New HtmlInputText()
        txtFrom = control
        control.ID = "txtFrom"
        ' The type attribute is written explicitly even though HtmlInputText already renders as a
        ' text input.
        CType(control, IAttributeAccessor).SetAttribute("type", "text")
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtTo() As HtmlInputText
        Dim control As New HtmlInputText()
        txtTo = control
        control.ID = "txtTo"
        CType(control, IAttributeAccessor).SetAttribute("type", "text")
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhidTreatmentFDate() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hidTreatmentFDate = control
        ' Every hidden-input builder follows this pattern; their values travel with the form on
        ' postback.
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidTreatmentFDate"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhidTreatmentTDate() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hidTreatmentTDate = control
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidTreatmentTDate"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhidOpnKey() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hidOpnKey = control
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidOpnKey"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhidVisitDate() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hidVisitDate = control
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidVisitDate"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhidmhcode() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hidmhcode = control
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidmhcode"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnPrintRights() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hdnPrintRights = control
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hdnPrintRights"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhidStatus() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hidStatus = control
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hidStatus"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControldivAllergy() As HtmlGenericControl
        Dim control As New HtmlGenericControl("div")
        divAllergy = control
        control.ID = "divAllergy"
        Dim parser As IParserAccessor = control
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnDocSelEnable() As HtmlInputHidden
        Dim control As New HtmlInputHidden()
        hdnDocSelEnable = control
        CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
        control.ID = "hdnDocSelEnable"
        Return control
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As emr_erdischargesummaryview_aspx)
        ' Culture is set before any child is created, so controls built below see it.
        InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(__BuildControlspnDate())
        parser.AddParsedSubObject(__BuildControlspnDocCaption())
        parser.AddParsedSubObject(__BuildControlspnDoctor())
        parser.AddParsedSubObject(__BuildControldivViewVisitDates())
        parser.AddParsedSubObject(__BuildControllblsummaryon())
        parser.AddParsedSubObject(__BuildControllblFrom())
        parser.AddParsedSubObject(__BuildControllblsummaryTo())
        parser.AddParsedSubObject(__BuildControllblTo())
        parser.AddParsedSubObject(__BuildControltxtFrom())
        parser.AddParsedSubObject(__BuildControltxtTo())
        parser.AddParsedSubObject(__BuildControlhidTreatmentFDate())
        parser.AddParsedSubObject(__BuildControlhidTreatmentTDate())
        parser.AddParsedSubObject(__BuildControlhidOpnKey())
        parser.AddParsedSubObject(__BuildControlhidVisitDate())
        parser.AddParsedSubObject(__BuildControlhidmhcode())
        parser.AddParsedSubObject(__BuildControlhdnPrintRights())
        parser.AddParsedSubObject(__BuildControlhidStatus())
        parser.AddParsedSubObject(__BuildControldivAllergy())
        parser.AddParsedSubObject(__BuildControlhdnDocSelEnable())
        ' With a render delegate set, children appear only where __Render__control1 writes them,
        ' not through default child rendering.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Resource chunks are contiguous: 0+5726=5726, 5726+3610=9336, 9336+2194=11530, and so on
        ' up to 19330+905=20235. Editing the markup means recomputing every offset and length.
        Me.WriteUTF8ResourceString(__w, 0, 5726, True)
        ' JavaScriptStringEncode escapes quotes, backslashes and control characters, so the value
        ' stays inside the single-quoted script literal the surrounding markup opens and closes.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        Me.WriteUTF8ResourceString(__w, 5726, 3610, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Type")))
        ' Builds the AJAX request URL in script from the patient number and DoCode; only the
        ' quotes and concatenation come from here.
        __w.Write("';" & vbCrLf & "                RequestUrl = ""../AjaxRequest.aspx?ReqType=EMR_ERDischargeSummary&ptno="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        Me.WriteUTF8ResourceString(__w, 9336, 2194, True)
        ' Request lookups ignore case, so Pt_No here and pt_no elsewhere read the same value.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Pt_No")))
        __w.Write("';" & vbCrLf & "                var VisitNo = '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
        __w.Write("';" & vbCrLf & "                var docode = '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        ' Calls jQuery in the parent window to show its print div, then starts a print-preview URL
        ' carrying the same patient and DoCode values.
        __w.Write("';" & vbCrLf & "                window.parent.$(""#divTreatmentprint"").show();" & vbCrLf & "                var url = ""../EMR/PrintPreview.aspx?Page=EMR_ERDischargeSummary&PT_NO="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        Me.WriteUTF8ResourceString(__w, 11530, 3782, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Type")))
        __w.Write("';" & vbCrLf & "                RequestUrl = ""../AjaxRequest.aspx?ReqType=EMR_ERDischargeSummary&ptno="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("pt_no")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        ' This second request URL also carries visitno and visitdate, while the first one sends
        ' only ptno and DoCode after Type.
        __w.Write("' + ""&visitno="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
        __w.Write("' + ""&visitdate=""  + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("VisitDate")))
        Me.WriteUTF8ResourceString(__w, 15312, 1856, True)
        ' Date span (0), a space, then the caption (1) and doctor span (2) side by side.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(" ")
        parameterContainer.Controls(1).RenderControl(__w)
        parameterContainer.Controls(2).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 17168, 953, True)
        parameterContainer.Controls(3).RenderControl(__w)
        ' The date-wise search labels are wrapped in a label hidden with display:none, so they
        ' render but are not shown.
        __w.Write(vbCrLf & "                <div id=""btDateWise"" style=""float: left; cursor: pointer;"">" & vbCrLf & "                </div>" & vbCrLf & "                <label style=""vertical-align: super;display:none;"">" & vbCrLf & "                    <label id=""lblCapSearch"">Datewise Search</label>")
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write("&nbsp;")
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write(vbCrLf & "                    &nbsp;")
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write("&nbsp;")
        parameterContainer.Controls(7).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 18121, 485, True)
        ' The From and To text inputs (8 and 9) each sit between their own resource chunks.
        parameterContainer.Controls(8).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 18606, 257, True)
        parameterContainer.Controls(9).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 18863, 467, True)
        ' Hidden inputs 10 through 16 are written one after another, separated only by whitespace.
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write(vbCrLf & "                ")
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write(vbCrLf & "                ")
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write(vbCrLf & "                  ")
        parameterContainer.Controls(13).RenderControl(__w)
        __w.Write(vbCrLf & "                ")
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write(vbCrLf & "                ")
        parameterContainer.Controls(15).RenderControl(__w)
        __w.Write(vbCrLf & "                ")
        parameterContainer.Controls(16).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 19330, 905, True)
        ' The allergy div (17) and the final hidden input (18) come after the last resource chunk,
        ' which ends at 20235.
        parameterContainer.Controls(17).RenderControl(__w)
        __w.Write(vbCrLf & "        ")
        parameterContainer.Controls(18).RenderControl(__w)
        ' The page's closing tags are written last, so any child added past index 18 would never
        ' render.
        __w.Write(vbCrLf & "        <!-- End Dashboard -->" & vbCrLf & vbCrLf & vbCrLf & "      " & vbCrLf & "    </form>" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' This must run before rendering, because WriteUTF8ResourceString reads through this
        ' pointer starting at offset 0.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Registers the markup and code files, so a change to either invalidates the compiled
        ' page.
        AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation for collections read later, which includes every
        ' Request(...) lookup in the render method.
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        ' A fixed value that ASP.NET uses to match view state to this page's control layout;
        ' changing the tree without changing it can break postbacks.
        Return -1197351535
    End Function

    <DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        ' Adds nothing and leaves all request handling to the base page.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
