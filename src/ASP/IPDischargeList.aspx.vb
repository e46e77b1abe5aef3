' Builds and renders a page that searches patients and lists them in a paged grid with a per-row
' SMS button. The constructor fills shared static caches on first use, and `FrameworkInitialize`
' then builds the control tree from the form down. The form holds a script manager, a progress
' indicator, two hidden fields and an update panel. The panel's content holds the search boxes,
' the Search and Clear buttons and the grid. Clicks on Search or Clear trigger partial postbacks
' of that panel, and a render delegate writes fixed markup around the form.
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Page class whose members build each control and hook it into the `IP_IPDischargeList` fields
''' (`grdPatients`, `txtPatientNo` and others), so the base class can use them by name.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class ip_ipdischargelist_aspx
    Inherits IP_IPDischargeList

    ''' <summary>
    ''' Shared across every instance and request; set to True once the string resource and file
    ''' dependencies below have been loaded, so later constructions skip that work.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Page string resource read on the first construction; `FrameworkInitialize` points the page
    ''' at it before any resource-based markup is emitted.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the markup and code-behind paths, attached to each instance in
    ''' `FrameworkInitialize`.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Sets the app-relative path before the first-use check, because `ReadStringResource` and
    ''' `GetWrappedFileDependencies` are resolved against the page's own location.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/IP/IPDischargeList.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies(1) As String
            dependencies(0) = "~/IP/IPDischargeList.aspx"
            dependencies(1) = "~/IP/IPDischargeList.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' Runs for every instance, not only the first; the value is in seconds and is assigned on
        ' each request.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' False means handler methods are not bound by name; any Load or Init handling has to be wired
    ''' explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Creates the script manager that the update panel and update progress below depend on; it is
    ''' added to the form before either of them.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlScriptManger1() As ScriptManager
        Dim __ctrl As ScriptManager = New ScriptManager()
        Me.ScriptManger1 = __ctrl
        __ctrl.ID = "ScriptManger1"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Fills the progress template with a fixed "Processing.. Please Wait..." block; it is
    ''' instantiated only when the progress control is shown.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control2(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"">" & vbCrLf & "                Processing.. Please Wait...</div>" & vbCrLf & "        "))
    End Sub

    ''' <summary>
    ''' The progress control shows its template while an asynchronous postback from the page is
    ''' running, such as a Search or Clear click.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlUpdateProgess1() As UpdateProgress
        Dim __ctrl As UpdateProgress = New UpdateProgress()
        Me.UpdateProgess1 = __ctrl
        __ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
        __ctrl.ID = "UpdateProgess1"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhidHeight() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidHeight = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidHeight"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden field that starts as "N" on each fresh render; client script or postbacks can change
    ''' it, and its value round-trips with the form.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhidPatientEditing() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidPatientEditing = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidPatientEditing"
        __ctrl.Value = "N"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The text inputs and buttons set `TemplateControl` to this page so that their attributes and
    ''' URLs resolve against it.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtPatientNo() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtPatientNo = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtPatientNo"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtPatName() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtPatName = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtPatName"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width:97%;")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtBillDate() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtBillDate = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtBillDate"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Plain button markup with server-side click support; the async trigger below listens to its
    ''' `ServerClick` event, and `accesskey` R gives the Alt+R shortcut shown in its label.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlbtnSearch() As HtmlInputButton
        Dim __ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnSearch = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnSearch"
        CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "R")
        __ctrl.Value = "Search [Alt+R]"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlbtnClear() As HtmlInputButton
        Dim __ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnClear = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnClear"
        CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "C")
        __ctrl.Value = "Clear [Alt+C]"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Row style and alternating row style each get a fixed 29-pixel height, so that odd and even
    ''' rows line up the same.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control4(ByVal __ctrl As TableItemStyle)
        Dim height As Unit = New Unit(29.0R, UnitType.Pixel)
        __ctrl.Height = height
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control5(ByVal __ctrl As TableItemStyle)
        Dim height As Unit = New Unit(29.0R, UnitType.Pixel)
        __ctrl.Height = height
    End Sub

    ''' <summary>
    ''' Leaves the header style at its defaults.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control6(ByVal __ctrl As TableItemStyle)
    End Sub

    ''' <summary>
    ''' Numeric pager with First/Last links; the Next and Prev. texts are set but are not shown in
    ''' this mode.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control7(ByVal __ctrl As PagerSettings)
        __ctrl.Mode = PagerButtons.NumericFirstLast
        __ctrl.FirstPageText = "First"
        __ctrl.NextPageText = "Next"
        __ctrl.PreviousPageText = "Prev."
        __ctrl.LastPageText = "Last"
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control8(ByVal __ctrl As TableItemStyle)
        __ctrl.CssClass = "pgr"
    End Sub

    ''' <summary>
    ''' A data-bound literal with 2 static and 1 bound string renders static0, bound0, static1, so
    ''' the row number sits between two whitespace runs.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control12() As DataBoundLiteralControl
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                    ")
        __ctrl.SetStaticString(1, vbCrLf & "                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control12
        Return __ctrl
    End Function

    ''' <summary>
    ''' Runs once per row as it binds; the binding container is the grid row, which supplies the
    ''' data item index.
    ''' </summary>
    Public Sub __DataBind__control12(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As IDataItemContainer
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, IDataItemContainer)
        ' `DataItemIndex` counts from the start of the data source, so with `PageSize` 14 the
        ' first row on page 2 (index 14) shows 15, not 1.
        target.SetDataBoundString(0, System.Convert.ToString(Container.DataItemIndex + 1, CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control11(ByVal __ctrl As Control)
        Dim literal As DataBoundLiteralControl = Me.__BuildControl__control12()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(literal)
    End Sub

    ''' <summary>
    ''' Serial-number column; the `Nothing` extract method means the template feeds back no values
    ''' for two-way binding.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control10() As TemplateField
        Dim __ctrl As TemplateField = New TemplateField()
        __ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control11), Nothing)
        __ctrl.HeaderText = "Sl#"
        __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        Return __ctrl
    End Function

    ''' <summary>
    ''' Each bound column reads one named field from the row; the data source must provide `Ip_No`,
    ''' `PT_NO`, `PatName`, `Gender`, `ADDRESS`, `PTC_MOBILE`, `Doctor` and `BDC_NO`, or binding
    ''' throws.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control13() As BoundField
        Dim __ctrl As BoundField = New BoundField()
        __ctrl.DataField = "Ip_No"
        __ctrl.HeaderText = "IP Number"
        __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control14() As BoundField
        Dim __ctrl As BoundField = New BoundField()
        __ctrl.DataField = "PT_NO"
        __ctrl.HeaderText = "Patient No"
        __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control15() As BoundField
        Dim __ctrl As BoundField = New BoundField()
        __ctrl.DataField = "PatName"
        __ctrl.HeaderText = "Patient Name"
        __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control16() As BoundField
        Dim __ctrl As BoundField = New BoundField()
        __ctrl.DataField = "Gender"
        __ctrl.HeaderText = "Gender"
        __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control17() As BoundField
        Dim __ctrl As BoundField = New BoundField()
        __ctrl.DataField = "ADDRESS"
        __ctrl.HeaderText = "Address"
        __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control18() As BoundField
        Dim __ctrl As BoundField = New BoundField()
        __ctrl.DataField = "PTC_MOBILE"
        __ctrl.HeaderText = "Mobile No"
        __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control19() As BoundField
        Dim __ctrl As BoundField = New BoundField()
        __ctrl.DataField = "Doctor"
        __ctrl.HeaderText = "Doctor"
        __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control20() As BoundField
        Dim __ctrl As BoundField = New BoundField()
        __ctrl.DataField = "BDC_NO"
        __ctrl.HeaderText = "Bed"
        __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return __ctrl
    End Function

    ''' <summary>
    ''' Six static strings wrap five bound values in order: `data-mobileno`, `data-dmcslno`,
    ''' `data-smscount`, then the `hidSMSCount` value and the `hidMobileNo` value. This yields an
    ''' SMS image plus two hidden inputs per row.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control23() As DataBoundLiteralControl
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(6, 5)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, "                              " & vbCrLf & "                                    <img id='btnSendSMS' style=""margin-left:4px;"" src='../LabResult/img/LBSMS.png' class='btnclass SendSMS smssend' alt='' title='Send SMS'  data-mobileno='")
        __ctrl.SetStaticString(1, "' data-dmcslno='")
        __ctrl.SetStaticString(2, "' data-smscount='")
        __ctrl.SetStaticString(3, "' />" & vbCrLf & "                                    <input type=""hidden"" id=""hidSMSCount"" value='")
        __ctrl.SetStaticString(4, "' />" & vbCrLf & "                                     <input type=""hidden"" id=""hidMobileNo"" value='")
        __ctrl.SetStaticString(5, "' />" & vbCrLf & "                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control23
        Return __ctrl
    End Function

    ''' <summary>
    ''' Reads `PTC_MOBILE`, `Dmc_Slno` and `SMSCOUNT` from the row's data item; each is converted
    ''' with the current culture, so a missing (DBNull) value becomes an empty string.
    ''' </summary>
    Public Sub __DataBind__control23(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As IDataItemContainer
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, IDataItemContainer)
        ' Slot indices must match the static-string order above; for example, slot 2 lands between
        ' "data-smscount='" and "' />", and slot 3 fills the `hidSMSCount` hidden value.
        target.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("PTC_MOBILE"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(1, System.Convert.ToString(Container.DataItem("Dmc_Slno"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(2, System.Convert.ToString(Container.DataItem("SMSCOUNT"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(3, System.Convert.ToString(Container.DataItem("SMSCOUNT"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(4, System.Convert.ToString(Container.DataItem("PTC_MOBILE"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control22(ByVal __ctrl As Control)
        Dim literal As DataBoundLiteralControl = Me.__BuildControl__control23()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(literal)
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control24(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control25(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.CssClass = "btnSMS"
    End Sub

    ''' <summary>
    ''' SMS column, made visible with an empty accessible header; the item style adds the `btnSMS`
    ''' class that script or CSS can target on each cell.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control21() As TemplateField
        Dim __ctrl As TemplateField = New TemplateField()
        __ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control22), Nothing)
        __ctrl.HeaderText = "Send SMS"
        __ctrl.Visible = True
        __ctrl.AccessibleHeaderText = ""
        Me.__BuildControl__control24(__ctrl.HeaderStyle)
        Me.__BuildControl__control25(__ctrl.ItemStyle)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Adds ten columns in display order: Sl#, IP Number, Patient No, Patient Name, Gender,
    ''' Address, Mobile No, Doctor, Bed, Send SMS. `smsField` is declared early but built last, so
    ''' the SMS column comes after Bed.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control9(ByVal __ctrl As DataControlFieldCollection)
        Dim slField As TemplateField = Me.__BuildControl__control10()
        __ctrl.Add(slField)
        Dim smsField As TemplateField
        Dim ipNoField As BoundField = Me.__BuildControl__control13()
        __ctrl.Add(ipNoField)
        Dim patientNoField As BoundField = Me.__BuildControl__control14()
        __ctrl.Add(patientNoField)
        Dim patientNameField As BoundField = Me.__BuildControl__control15()
        __ctrl.Add(patientNameField)
        Dim genderField As BoundField = Me.__BuildControl__control16()
        __ctrl.Add(genderField)
        Dim addressField As BoundField = Me.__BuildControl__control17()
        __ctrl.Add(addressField)
        Dim mobileField As BoundField = Me.__BuildControl__control18()
        __ctrl.Add(mobileField)
        Dim doctorField As BoundField = Me.__BuildControl__control19()
        __ctrl.Add(doctorField)
        Dim bedField As BoundField = Me.__BuildControl__control20()
        __ctrl.Add(bedField)
        smsField = Me.__BuildControl__control21()
        __ctrl.Add(smsField)
    End Sub

    ''' <summary>
    ''' Builds the result grid with explicit columns only; paging splits results into pages of 14,
    ''' and the header still renders when the result set is empty.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlgrdPatients() As GridView
        Dim __ctrl As GridView = New GridView()
        Me.grdPatients = __ctrl
        ' Applies the theme's stylesheet skin before the explicit settings below, so these local
        ' settings win where both set a property.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "grdPatients"
        __ctrl.CssClass = "CommonTable dataTable grdPatient"
        __ctrl.BorderStyle = BorderStyle.None
        __ctrl.CellSpacing = 0
        __ctrl.CellPadding = 0
        __ctrl.AllowPaging = True
        __ctrl.AutoGenerateColumns = False
        __ctrl.PageSize = 14
        __ctrl.GridLines = GridLines.None
        Dim width As Unit = New Unit(100.0R, UnitType.Percentage)
        __ctrl.Width = width
        __ctrl.ShowHeaderWhenEmpty = True
        Me.__BuildControl__control4(__ctrl.RowStyle)
        Me.__BuildControl__control5(__ctrl.AlternatingRowStyle)
        Me.__BuildControl__control6(__ctrl.HeaderStyle)
        Me.__BuildControl__control7(__ctrl.PagerSettings)
        Me.__BuildControl__control8(__ctrl.PagerStyle)
        Me.__BuildControl__control9(__ctrl.Columns)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Wraps the grid in a bordered div whose hidden overflow clips content wider than the page.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlSearchListDiv() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.SearchListDiv = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "SearchListDiv"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 4px;" & vbCrLf & "                    overflow: hidden; width: 100%;")
        Dim grid As GridView
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                 " & vbCrLf & "                    "))
        grid = Me.__BuildControlgrdPatients()
        __parser.AddParsedSubObject(grid)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the update panel's content in render order: a resource markup slice, then the patient
    ''' number, name and bill date inputs with their label cells. The Search and Clear buttons
    ''' follow, then closing table markup and finally the grid container.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control3(ByVal __ctrl As Control)
        Dim patientNoBox, patientNameBox, billDateBox As HtmlInputText
        Dim searchButton, clearButton As HtmlInputButton
        Dim listDiv As HtmlGenericControl
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' Emits the resource text starting at offset 0 with length 442; the next resource slice
        ' begins at 442, so the slices used on this page follow one another without gaps.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 442, True))
        patientNoBox = Me.__BuildControltxtPatientNo()
        __parser.AddParsedSubObject(patientNoBox)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                  <td style=""width:8%;font-weight:bold;"">Patient Name</td>" & vbCrLf & "                 <td style=""width:24%;"">"))
        patientNameBox = Me.__BuildControltxtPatName()
        __parser.AddParsedSubObject(patientNameBox)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                    <td style=""width:5%;font-weight:bold;"">Bill date</td>" & vbCrLf & "                  <td style=""width:10%;"">"))
        billDateBox = Me.__BuildControltxtBillDate()
        __parser.AddParsedSubObject(billDateBox)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                     <td style=""width:7%;"">"))
        searchButton = Me.__BuildControlbtnSearch()
        __parser.AddParsedSubObject(searchButton)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                        <td>"))
        clearButton = Me.__BuildControlbtnClear()
        __parser.AddParsedSubObject(clearButton)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                        </tr>" & vbCrLf & "             " & vbCrLf & "                    </table>" & vbCrLf & "                    " & vbCrLf & "                </div>" & vbCrLf & "                     "))
        listDiv = Me.__BuildControlSearchListDiv()
        __parser.AddParsedSubObject(listDiv)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
    End Sub

    ''' <summary>
    ''' Search and Clear clicks post back asynchronously and refresh only the update panel, not the
    ''' whole page.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control27() As AsyncPostBackTrigger
        Dim __ctrl As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        __ctrl.ControlID = "btnSearch"
        __ctrl.EventName = "ServerClick"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control28() As AsyncPostBackTrigger
        Dim __ctrl As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        __ctrl.ControlID = "btnClear"
        __ctrl.EventName = "ServerClick"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control26(ByVal __ctrl As UpdatePanelTriggerCollection)
        Dim searchTrigger As AsyncPostBackTrigger = Me.__BuildControl__control27()
        __ctrl.Add(searchTrigger)
        Dim clearTrigger As AsyncPostBackTrigger = Me.__BuildControl__control28()
        __ctrl.Add(clearTrigger)
    End Sub

    ''' <summary>
    ''' The content template is instantiated when the panel is created in the tree, which creates
    ''' the search controls and the grid; the triggers are attached after the template is set.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim __ctrl As UpdatePanel = New UpdatePanel()
        Me.UpdatePanel1 = __ctrl
        __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
        __ctrl.ID = "UpdatePanel1"
        Me.__BuildControl__control26(__ctrl.Triggers)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the form in order: script manager first, which must precede the async controls, then
    ''' update progress, the two hidden fields, a resource slice, the update panel and a closing
    ''' resource slice.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlfrmPatientSearch() As HtmlForm
        Dim __ctrl As HtmlForm = New HtmlForm()
        Me.frmPatientSearch = __ctrl
        __ctrl.ID = "frmPatientSearch"
        Dim scriptManager As ScriptManager
        Dim progress As UpdateProgress
        Dim heightField, patientEditingField As HtmlInputHidden
        Dim panel As UpdatePanel
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        scriptManager = Me.__BuildControlScriptManger1()
        __parser.AddParsedSubObject(scriptManager)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        progress = Me.__BuildControlUpdateProgess1()
        __parser.AddParsedSubObject(progress)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        heightField = Me.__BuildControlhidHeight()
        __parser.AddParsedSubObject(heightField)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             "))
        patientEditingField = Me.__BuildControlhidPatientEditing()
        __parser.AddParsedSubObject(patientEditingField)
        ' Slice at 442 with length 437 ends at 879, where the closing slice after the panel begins
        ' (879 plus 912 ends at 1791, where rendering resumes).
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(442, 437, True))
        panel = Me.__BuildControlUpdatePanel1()
        __parser.AddParsedSubObject(panel)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(879, 912, True))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Event validation is switched off for this page, and the culture is initialised before any
    ''' control is built so culture-sensitive setup sees it.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As ip_ipdischargelist_aspx)
        __ctrl.EnableEventValidation = False
        Me.InitializeCulture()
        Dim form As HtmlForm = Me.__BuildControlfrmPatientSearch()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(form)
        ' Rendering of the page goes through this delegate instead of the default child rendering,
        ' so the markup outside the form comes from resource text.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the head markup, then the HTML-encoded `Module` request value, then more markup, the
    ''' form and closing tags; `Controls(0)` is the form, since the form is the only child added to
    ''' the page.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 1791, 2226, True)
        ' `Request("Module")` searches the query string, form, cookies and server variables; a
        ' missing key gives Nothing, which encodes to an empty string.
        __w.Write(HttpUtility.HtmlEncode(Request("Module")))
        Me.WriteUTF8ResourceString(__w, 4017, 10559, True)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Order matters: the string-resource pointer must be set before the tree is built, because the
    ''' tree emits resource-based literals.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation so that later reads of the form, query string and cookies
        ' are checked for markup-like input.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed hash for this page type.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 92031346
    End Function

    <DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
