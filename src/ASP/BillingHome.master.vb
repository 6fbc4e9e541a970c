' Builds the billing master layout and renders it as a full HTML page. The constructor registers
' two content regions. FrameworkInitialize loads a shared string resource and builds a two-child
' tree, a head placeholder and a form, using one factory method per control; each factory also
' stores its control in a same-named member. Two render delegates then write fixed markup and
' resource segments, placing the children by position, so the order in which the builders add
' children is the contract between building and rendering. Session values for user name,
' designation, counter, outlet and HoCode are written into the output at render time.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Public Class billing_billinghome_master
        Inherits BL_BillingHomeMaster

        Private __Template_Masterhead As ITemplate
        Private __Template_DoctorContentPlaceHolder As ITemplate
        ''' <summary>
        ''' Shared across every instance in the application domain, so the string resource is read
        ''' only on the first construction, not on every request.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Shared handle to the string resource. Each instance points at it in FrameworkInitialize,
        ''' and every offset passed to the resource methods below indexes into it.
        ''' </summary>
        Private Shared __stringResource As Object

        <DebuggerNonUserCode>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Billing/BillingHome.master"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
            ' The region names are registered here in lowercase, while the build methods look up
            ' ContentTemplates with mixed-case IDs. The two sides must name the same regions, so
            ' renaming only one of them breaks the match.
            ContentPlaceHolders.Add("masterhead")
            ContentPlaceHolders.Add("doctorcontentplaceholder")
        End Sub

        ''' <summary>
        ''' Single-instance templates let the template's controls be reached directly rather than
        ''' through a repeating container.
        ''' </summary>
        <TemplateContainer(GetType(MasterPage))>
        <TemplateInstanceAttribute(TemplateInstance.Single)>
        Public Overridable Property Template_Masterhead As ITemplate
            Get
                Return __Template_Masterhead
            End Get
            Set(value As ITemplate)
                __Template_Masterhead = value
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as Template_Masterhead, but for the doctor content region that renders
        ''' inside the form.
        ''' </summary>
        <TemplateInstanceAttribute(TemplateInstance.Single)>
        <TemplateContainer(GetType(MasterPage))>
        Public Overridable Property Template_DoctorContentPlaceHolder As ITemplate
            Get
                Return __Template_DoctorContentPlaceHolder
            End Get
            Set(value As ITemplate)
                __Template_DoctorContentPlaceHolder = value
            End Set
        End Property

        ''' <summary>
        ''' Builds the head content region from the content page's template when one exists.
        ''' Otherwise it falls back to a whitespace literal as default content.
        ''' </summary>
        <DebuggerNonUserCode>
        Private Function __BuildControlMasterhead() As ContentPlaceHolder
            Dim placeHolder As New ContentPlaceHolder()
            Masterhead = placeHolder
            placeHolder.ID = "Masterhead"
            ' When ContentTemplates exists, the field is overwritten with its entry, which is null
            ' if the content page leaves this region empty. A value assigned through the property
            ' setter therefore survives only when ContentTemplates is null.
            If ContentTemplates IsNot Nothing Then
                __Template_Masterhead = CType(ContentTemplates("Masterhead"), ITemplate)
            End If
            If __Template_Masterhead IsNot Nothing Then
                InstantiateInContentPlaceHolder(placeHolder, __Template_Masterhead)
            Else
                Dim parser As IParserAccessor = placeHolder
                parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            End If
            Return placeHolder
        End Function

        ''' <summary>
        ''' The script manager is the form's first child, so __Renderform1 reaches it as
        ''' Controls(0). A page may hold only one ScriptManager, so content pages must not add their
        ''' own.
        ''' </summary>
        <DebuggerNonUserCode>
        Private Function __BuildControlScriptManager_Master1() As ScriptManager
            Dim manager As New ScriptManager()
            ScriptManager_Master1 = manager
            manager.ID = "ScriptManager_Master1"
            Return manager
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlalert1() As uicomponents_alerts_ascx
            Dim ctlAlert As New uicomponents_alerts_ascx()
            alert1 = ctlAlert
            ' The user control is attached to the page before its properties are set, so its own
            ' initialization runs within this page.
            ctlAlert.InitializeAsUserControl(Me.Page)
            ctlAlert.ID = "alert1"
            ' Passes the module code "BL" to the alert control as it stands.
            ctlAlert.CurrentModule = "BL"
            Return ctlAlert
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlhdnIdleTime() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnIdleTime = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnIdleTime"
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlhdnUserWiseOutlet() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnUserWiseOutlet = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnUserWiseOutlet"
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControllblHospital() As HtmlGenericControl
            ' The h1 starts with the placeholder text "Hospital Name" as its only child content.
            Dim element As New HtmlGenericControl("h1")
            lblHospital = element
            CType(element, IAttributeAccessor).SetAttribute("class", "HospName")
            element.ID = "lblHospital"
            CType(element, IAttributeAccessor).SetAttribute("style", "margin:0px;margin-top: 5px;")
            Dim parser As IParserAccessor = element
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                Hospital Name"))
            Return element
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControllblHospitalAddress() As HtmlGenericControl
            Dim element As New HtmlGenericControl("h2")
            lblHospitalAddress = element
            CType(element, IAttributeAccessor).SetAttribute("class", "HospAddress")
            element.ID = "lblHospitalAddress"
            ' The address heading is explicitly visible. Setting this to False would drop it from
            ' the output, even though __Renderform1 still calls RenderControl for index 5.
            element.Visible = True
            CType(element, IAttributeAccessor).SetAttribute("style", "margin:0px;margin-left: 10px;" & vbCrLf & "                /*margin-top: -14px; */")
            Dim parser As IParserAccessor = element
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                Address, City, State. 55501234"))
            Return element
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControllblModuleTitle() As HtmlGenericControl
            Dim element As New HtmlGenericControl("h1")
            lblModuleTitle = element
            element.ID = "lblModuleTitle"
            CType(element, IAttributeAccessor).SetAttribute("class", "ModuleName")
            CType(element, IAttributeAccessor).SetAttribute("style", "Margin:0px;")
            Dim parser As IParserAccessor = element
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                lab &amp; general billing"))
            Return element
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlDivTopMenu() As HtmlGenericControl
            Dim element As New HtmlGenericControl("div")
            DivTopMenu = element
            element.ID = "DivTopMenu"
            Dim parser As IParserAccessor = element
            ' The menu div's content is the first resource segment, at offset 0 with length 462.
            ' The first segment that __Renderform1 writes starts at 462, so the segments are laid
            ' end to end.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 462, True))
            Return element
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControllbloutletName() As HtmlGenericControl
            Dim element As New HtmlGenericControl("span")
            lbloutletName = element
            element.ID = "lbloutletName"
            CType(element, IAttributeAccessor).SetAttribute("class", "DropDownPanel")
            CType(element, IAttributeAccessor).SetAttribute("title", "Click Here To Change OutLet")
            ' Clicking the outlet name calls the client function changeOutlet(), so the page
            ' script must define it.
            CType(element, IAttributeAccessor).SetAttribute("onclick", "changeOutlet();")
            CType(element, IAttributeAccessor).SetAttribute("style", "font-weight: normal;color: black; ")
            Dim parser As IParserAccessor = element
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return element
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlhdnDocCode() As HtmlInputHidden
            ' Unlike most of the other hidden fields, hdnDocCode and hdnType get no initial Value.
            Dim hidden As New HtmlInputHidden()
            hdnDocCode = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnDocCode"
            Return hidden
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlhdnType() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnType = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnType"
            Return hidden
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControldivReportMenuSelector() As HtmlGenericControl
            Dim element As New HtmlGenericControl("div")
            divReportMenuSelector = element
            element.ID = "divReportMenuSelector"
            CType(element, IAttributeAccessor).SetAttribute("class", "CommonMenuSelector LGBorder LGShadow ac-container")
            Dim parser As IParserAccessor = element
            ' The placeholder text "Menu area" is the div's only content when the tree is built.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            Menu area" & vbCrLf & "        "))
            Return element
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlmenuContainer() As HtmlGenericControl
            Dim element As New HtmlGenericControl("section")
            menuContainer = element
            CType(element, IAttributeAccessor).SetAttribute("class", "ac-container")
            element.ID = "menuContainer"
            CType(element, IAttributeAccessor).SetAttribute("style", "margin-top: 0px;")
            Dim parser As IParserAccessor = element
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
            Return element
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlToolBar1() As uicomponents_toolbar_ascx
            Dim ctlToolBar As New uicomponents_toolbar_ascx()
            ToolBar1 = ctlToolBar
            ' The toolbar is attached to the page first, and only then are Autohide and
            ' ShowCaption set.
            ctlToolBar.InitializeAsUserControl(Me.Page)
            ctlToolBar.ID = "ToolBar1"
            ctlToolBar.Autohide = True
            ctlToolBar.ShowCaption = True
            Return ctlToolBar
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlDoctorContentPlaceHolder() As ContentPlaceHolder
            Dim placeHolder As New ContentPlaceHolder()
            DoctorContentPlaceHolder = placeHolder
            placeHolder.ID = "DoctorContentPlaceHolder"
            If ContentTemplates IsNot Nothing Then
                __Template_DoctorContentPlaceHolder = CType(ContentTemplates("DoctorContentPlaceHolder"), ITemplate)
            End If
            If __Template_DoctorContentPlaceHolder IsNot Nothing Then
                InstantiateInContentPlaceHolder(placeHolder, __Template_DoctorContentPlaceHolder)
            Else
                Dim parser As IParserAccessor = placeHolder
                parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            End If
            Return placeHolder
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control3() As ListItem
            ' This is the prompt item with value "0". It is the only item the drop-down holds when
            ' it is built.
            Dim item As New ListItem()
            item.Value = "0"
            item.Text = "--Select a hospital--"
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control2(__ctrl As ListItemCollection)
            Dim item As ListItem = __BuildControl__control3()
            __ctrl.Add(item)
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControlDdlHospital() As DropDownList
            Dim list As New DropDownList()
            DdlHospital = list
            ' The page's style sheet theme is applied first, so the class and width set afterwards
            ' take precedence over the skin.
            list.ApplyStyleSheetSkin(Me.Page)
            list.ID = "DdlHospital"
            CType(list, IAttributeAccessor).SetAttribute("class", "chooseCombo")
            ' A 100 percent width makes the list fill whatever container it is rendered in, here a
            ' table cell.
            list.Width = New Unit(100.0R, UnitType.Percentage)
            ' The prompt item is added through __BuildControl__control2, which calls
            ' __BuildControl__control3.
            __BuildControl__control2(list.Items)
            Return list
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control5() As ListItem
            Dim item As New ListItem()
            item.Value = "0"
            item.Text = "--Select an outlet--"
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control4(__ctrl As ListItemCollection)
            Dim item As ListItem = __BuildControl__control5()
            __ctrl.Add(item)
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControlDdlOutLet() As DropDownList
            Dim list As New DropDownList()
            DdlOutLet = list
            list.ApplyStyleSheetSkin(Me.Page)
            list.ID = "DdlOutLet"
            CType(list, IAttributeAccessor).SetAttribute("class", "chooseCombo")
            list.Width = New Unit(100.0R, UnitType.Percentage)
            ' Same construction as DdlHospital, but with the "--Select an outlet--" prompt.
            __BuildControl__control4(list.Items)
            Return list
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlhdhocod() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdhocod = hidden
            hidden.ID = "hdhocod"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlhdoutlet() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdoutlet = hidden
            hidden.ID = "hdoutlet"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlhdcounter() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdcounter = hidden
            hidden.ID = "hdcounter"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlhdoutletname() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdoutletname = hidden
            hidden.ID = "hdoutletname"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlhdoutletwise() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdoutletwise = hidden
            hidden.ID = "hdoutletwise"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control7() As ListItem
            Dim item As New ListItem()
            item.Value = "0"
            item.Text = "--Select a counter--"
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control6(__ctrl As ListItemCollection)
            Dim item As ListItem = __BuildControl__control7()
            __ctrl.Add(item)
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControlDdlCounter() As DropDownList
            Dim list As New DropDownList()
            DdlCounter = list
            list.ApplyStyleSheetSkin(Me.Page)
            list.ID = "DdlCounter"
            CType(list, IAttributeAccessor).SetAttribute("class", "chooseCombo")
            list.Width = New Unit(100.0R, UnitType.Percentage)
            ' Same construction as the other lists, but with the "--Select a counter--" prompt.
            __BuildControl__control6(list.Items)
            Return list
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlform1() As HtmlForm
            ' The form gets 23 children, and each child's index is its position in this sequence:
            ' ScriptManager_Master1 is 0, alert1 is 1, and so on through DdlCounter at 22. For
            ' example, DdlHospital is the sixteenth added, so __Renderform1 renders it as
            ' Controls(15). Inserting or removing a child shifts every later index.
            Dim frm As New HtmlForm()
            form1 = frm
            frm.ID = "form1"
            Dim ctlScriptManager As ScriptManager = __BuildControlScriptManager_Master1()
            Dim parser As IParserAccessor = frm
            parser.AddParsedSubObject(ctlScriptManager)
            Dim ctlAlert As uicomponents_alerts_ascx = __BuildControlalert1()
            parser.AddParsedSubObject(ctlAlert)
            Dim ctlIdleTime As HtmlInputHidden = __BuildControlhdnIdleTime()
            parser.AddParsedSubObject(ctlIdleTime)
            Dim ctlUserWiseOutlet As HtmlInputHidden = __BuildControlhdnUserWiseOutlet()
            parser.AddParsedSubObject(ctlUserWiseOutlet)
            Dim ctlHospital As HtmlGenericControl = __BuildControllblHospital()
            parser.AddParsedSubObject(ctlHospital)
            Dim ctlHospitalAddress As HtmlGenericControl = __BuildControllblHospitalAddress()
            parser.AddParsedSubObject(ctlHospitalAddress)
            Dim ctlModuleTitle As HtmlGenericControl = __BuildControllblModuleTitle()
            parser.AddParsedSubObject(ctlModuleTitle)
            Dim ctlTopMenu As HtmlGenericControl = __BuildControlDivTopMenu()
            parser.AddParsedSubObject(ctlTopMenu)
            Dim ctlOutletName As HtmlGenericControl = __BuildControllbloutletName()
            parser.AddParsedSubObject(ctlOutletName)
            Dim ctlDocCode As HtmlInputHidden = __BuildControlhdnDocCode()
            parser.AddParsedSubObject(ctlDocCode)
            Dim ctlType As HtmlInputHidden = __BuildControlhdnType()
            parser.AddParsedSubObject(ctlType)
            Dim ctlReportMenuSelector As HtmlGenericControl = __BuildControldivReportMenuSelector()
            parser.AddParsedSubObject(ctlReportMenuSelector)
            Dim ctlMenuContainer As HtmlGenericControl = __BuildControlmenuContainer()
            parser.AddParsedSubObject(ctlMenuContainer)
            Dim ctlToolBar As uicomponents_toolbar_ascx = __BuildControlToolBar1()
            parser.AddParsedSubObject(ctlToolBar)
            Dim ctlDoctorContent As ContentPlaceHolder = __BuildControlDoctorContentPlaceHolder()
            parser.AddParsedSubObject(ctlDoctorContent)
            Dim ctlHospitalList As DropDownList = __BuildControlDdlHospital()
            parser.AddParsedSubObject(ctlHospitalList)
            Dim ctlOutletList As DropDownList = __BuildControlDdlOutLet()
            parser.AddParsedSubObject(ctlOutletList)
            Dim ctlHoCode As HtmlInputHidden = __BuildControlhdhocod()
            parser.AddParsedSubObject(ctlHoCode)
            Dim ctlOutlet As HtmlInputHidden = __BuildControlhdoutlet()
            parser.AddParsedSubObject(ctlOutlet)
            Dim ctlCounter As HtmlInputHidden = __BuildControlhdcounter()
            parser.AddParsedSubObject(ctlCounter)
            Dim ctlOutletNameValue As HtmlInputHidden = __BuildControlhdoutletname()
            parser.AddParsedSubObject(ctlOutletNameValue)
            Dim ctlOutletWise As HtmlInputHidden = __BuildControlhdoutletwise()
            parser.AddParsedSubObject(ctlOutletWise)
            Dim ctlCounterList As DropDownList = __BuildControlDdlCounter()
            parser.AddParsedSubObject(ctlCounterList)
            ' The form's default child rendering is replaced with __Renderform1, so children
            ' appear only where that method renders them by index. A child added above but not
            ' referenced there is never rendered.
            frm.SetRenderMethodDelegate(New RenderMethod(AddressOf __Renderform1))
            Return frm
        End Function

        ''' <summary>
        ''' Interleaves literal markup and resource segments with the form's children 0 to 22 in
        ''' order. Tags often open in one fragment and close in another; DivHospitalInfo, for
        ''' instance, opens in a literal and closes three children later. Any edit must therefore
        ''' keep the markup balanced across fragments.
        ''' </summary>
        Private Sub __Renderform1(__w As HtmlTextWriter, parameterContainer As Control)
            __w.Write(vbCrLf & "    ")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "    ")
            parameterContainer.Controls(1).RenderControl(__w)
            ' Writes the resource segment at offset 462 with length 514. It ends at 976, exactly
            ' where the next segment written below begins.
            Me.WriteUTF8ResourceString(__w, 462, 514, True)
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "        ")
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & "        <div id=""DivProductLogo"">" & vbCrLf & "            <img src=""../Img/")
            ' The logo file name from AssemblyInfo is appended to "../Img/". The browser resolves
            ' that path relative to the requesting page's URL.
            __w.Write(Global.AssemblyInfo.GetProductLogo())
            __w.Write(""" style=""height: 57px; padding-left: 7px;"" border=""0"" />" & vbCrLf & "        </div>" & vbCrLf & "        <div id=""DivHospitalInfo"">" & vbCrLf & "            ")
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & "            ")
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & "            ")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & "        </div>" & vbCrLf & "        ")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write(vbCrLf & "    </div>" & vbCrLf & "    <div id=""DivDashBoardInfo"" class=""LGShadow"">" & vbCrLf & "        " & vbCrLf & "        <div id=""DivServerTime"">" & vbCrLf & "            <span id='spnServerDate' class='ServerDate'>")
            ' Today's server date, formatted with the invariant culture so weekday and month names
            ' do not follow the request culture. The format gives a two-digit day, the full
            ' weekday, the abbreviated month and a four-digit year.
            __w.Write(DateTime.Today.ToString("dd dddd, MMM yyyy", CultureInfo.InvariantCulture))
            __w.Write("  </span>        " & vbCrLf & "            <span id='spnServerTime' class='ServerTime'>")
            ' Server time on a 12-hour clock with an AM/PM marker; for example, 14:05 is written
            ' as "02:05 PM". The value is captured once at render time and does not update in the
            ' browser.
            __w.Write(DateTime.Now.ToString("hh:mm tt", CultureInfo.InvariantCulture))
            Me.WriteUTF8ResourceString(__w, 976, 353, True)
            parameterContainer.Controls(8).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1329, 577, True)
            ' Shows UserRealName when it has text left after trimming, otherwise UserName, in
            ' proper case; for example, "billing clerk" becomes "Billing Clerk". UserRealName must
            ' be in session, because ToString on a missing entry throws. IIf evaluates both
            ' branches before choosing one.
            __w.Write(StrConv(CStr(IIf(Session("UserRealName").ToString().Trim().Length > 0, Session("UserRealName"), Session("UserName"))), VbStrConv.ProperCase))
            __w.Write("</span><br />" & vbCrLf & "                    <span class=""TextNormal"">" & vbCrLf & "                        ")
            ' The designation from session is shown in proper case, in the same way as the name.
            __w.Write(StrConv(CStr(Session("Designation")), VbStrConv.ProperCase))
            Me.WriteUTF8ResourceString(__w, 1906, 550, True)
            ' Repeats the name expression from above for a second spot in the layout, so the two
            ' must be changed together.
            __w.Write(StrConv(CStr(IIf(Session("UserRealName").ToString().Trim().Length > 0, Session("UserRealName"), Session("UserName"))), VbStrConv.ProperCase))
            __w.Write("</span>" & vbCrLf & "            ")
            parameterContainer.Controls(9).RenderControl(__w)
            ' Each segment continues where the previous one ended: 1906 + 550 = 2456, and 2456 +
            ' 393 = 2849.
            Me.WriteUTF8ResourceString(__w, 2456, 393, True)
            parameterContainer.Controls(10).RenderControl(__w)
            __w.Write(vbCrLf & "        <!--For Menu Display-->" & vbCrLf & "        ")
            parameterContainer.Controls(11).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 2849, 484, True)
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write(vbCrLf & "    </div>" & vbCrLf & "    ")
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write(vbCrLf & "    ")
            parameterContainer.Controls(14).RenderControl(__w)
            __w.Write(vbCrLf & "    <div id=""FooterDiv"" class='")
            ' The license type from AssemblyInfo becomes the footer div's CSS class, so the
            ' footer's styling follows it.
            __w.Write(Global.AssemblyInfo.GetLicenseType())
            __w.Write("'>" & vbCrLf & "        <p>" & vbCrLf & "          ")
            __w.Write(Global.AssemblyInfo.GetApplicationFooterNote())
            Me.WriteUTF8ResourceString(__w, 3333, 465, True)
            parameterContainer.Controls(15).RenderControl(__w)
            ' DdlHospital (index 15) sits in a table row opened by the preceding resource segment.
            ' This literal closes that row and opens the "Outlet" row.
            __w.Write(vbCrLf & "                  " & vbCrLf & "                </td>" & vbCrLf & "            </tr>          " & vbCrLf & "            <tr>" & vbCrLf & "                <td style=""width:20%"">" & vbCrLf & "                    Outlet" & vbCrLf & "                </td>" & vbCrLf & "                <td>" & vbCrLf & "                    ")
            ' DdlOutLet (index 16) is followed in the same cell by the five hidden fields at
            ' indices 17 to 21.
            parameterContainer.Controls(16).RenderControl(__w)
            __w.Write(vbCrLf & "                        ")
            parameterContainer.Controls(17).RenderControl(__w)
            __w.Write(vbCrLf & "                     ")
            parameterContainer.Controls(18).RenderControl(__w)
            __w.Write(vbCrLf & "                    ")
            parameterContainer.Controls(19).RenderControl(__w)
            __w.Write(vbCrLf & "                     ")
            parameterContainer.Controls(20).RenderControl(__w)
            __w.Write(vbCrLf & "                     ")
            parameterContainer.Controls(21).RenderControl(__w)
            __w.Write(vbCrLf & "                </td>" & vbCrLf & "                " & vbCrLf & "            </tr>" & vbCrLf & "         " & vbCrLf & "            <tr>" & vbCrLf & "                <td style=""width:20%"">" & vbCrLf & "                    Counter" & vbCrLf & "                </td>" & vbCrLf & "                <td>" & vbCrLf & "                    ")
            ' DdlCounter is the last child, index 22. The literal after it closes its row, the
            ' table and the enclosing div.
            parameterContainer.Controls(22).RenderControl(__w)
            __w.Write(vbCrLf & "                    " & vbCrLf & "                </td>" & vbCrLf & "            </tr>" & vbCrLf & "            </table></div>" & vbCrLf & "    ")
        End Sub

        ''' <summary>
        ''' The master gets exactly two children, Masterhead first and the form second.
        ''' __Render__control1 relies on those positions, 0 and 1.
        ''' </summary>
        <DebuggerNonUserCode>
        Private Sub __BuildControlTree(__ctrl As billing_billinghome_master)
            Dim ctlMasterhead As ContentPlaceHolder = __BuildControlMasterhead()
            Dim frm As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(ctlMasterhead)
            frm = __BuildControlform1()
            parser.AddParsedSubObject(frm)
            ' The page's own rendering is replaced by __Render__control1, so the resource text and
            ' session values it writes form the whole document around the two children.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the page start, head and script from the large segment at offset 3798 with length
        ''' 21057. It then injects session values into the script's string literals, places
        ''' Masterhead inside the head and the form inside the body.
        ''' </summary>
        Private Sub __Render__control1(__w As HtmlTextWriter, parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 3798, 21057, False)
            ' The counter code is written inside a quoted script string. A missing session entry
            ' writes nothing, so the script sees an empty string.
            __w.Write(Session("CounterCode"))
            __w.Write("');" & vbCrLf & "            $('select[id*=DdlOutLet]').attr('data-outlet', '")
            __w.Write(Session("OutletCode"))
            __w.Write("');" & vbCrLf & vbCrLf & "            if ('")
            __w.Write(Session("OutletCode"))
            __w.Write("'.length == 0 || '")
            __w.Write(Session("OutletCode"))
            ' The emitted script tests the outlet code's length. When it is empty, the script
            ' hides the element with id trhospital and builds a request URL to
            ' BillingAjaxRequest.aspx with ReqType BL_SetBLOutLet and MHCODE set to the session
            ' HoCode.
            __w.Write("'.length == 0) {" & vbCrLf & vbCrLf & vbCrLf & "                $('#trhospital').attr('style', 'display:none;');" & vbCrLf & vbCrLf & "                var url = '../Billing/BillingAjaxRequest.aspx?ReqType=BL_SetBLOutLet' + '&MHCODE=' + '")
            __w.Write(Session("HoCode"))
            ' HoCode is written five times in all, each time between consecutive resource
            ' segments. For example, 3798 + 21057 = 24855 is where this segment starts, and the
            ' chain ends at 34687 + 10996 = 45683.
            Me.WriteUTF8ResourceString(__w, 24855, 629, True)
            __w.Write(Session("HoCode"))
            Me.WriteUTF8ResourceString(__w, 25484, 5767, True)
            __w.Write(Session("HoCode"))
            Me.WriteUTF8ResourceString(__w, 31251, 855, True)
            __w.Write(Session("HoCode"))
            Me.WriteUTF8ResourceString(__w, 32106, 2581, True)
            __w.Write(Session("HoCode"))
            Me.WriteUTF8ResourceString(__w, 34687, 10996, True)
            ' Masterhead (index 0) renders before </head>, so a content page's head content lands
            ' inside the document head.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "</head>" & vbCrLf & "<body id='FullPage'>" & vbCrLf & "    ")
            ' The form (index 1) is the body's only control output, which puts all the form
            ' controls inside the body.
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
