' Builds and renders the server page at ~/OP/PatientSchemeChange.aspx. The constructor loads the
' page's markup resource and file dependencies once per application domain. FrameworkInitialize
' then points the page at that resource and builds the control tree, and __Render__control1 writes
' the output. The tree is a form holding a script manager, a progress message, two hidden inputs,
' an update panel and three buttons; the panel's template adds the patient, scheme and validity
' inputs and the patient detail labels. Static text comes from inline literals or from
' offset/length slices of the resource, so controls and literals are appended in the exact order
' of the markup.
Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class op_patientschemechange_aspx
        Inherits Global.PatientSchemeChange
        Implements Global.System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Set when the first constructed instance finishes loading the two shared fields below;
        ''' every later instance skips that work.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Markup resource read once and shared by every instance; FrameworkInitialize hands it to
        ''' the page before any resource-based literal is created, since those literals read from
        ''' it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Dependencies on the markup and its code file, wrapped once here and attached to every
        ''' request in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Application-relative path of the markup this class renders; the same path is also
            ' the first dependency listed below.
            Me.AppRelativeVirtualPath = "~/OP/PatientSchemeChange.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) declares upper bound 1, so the array holds exactly two
                ' entries: the markup at index 0 and its code file at index 1.
                Dim dependencies(1) As String
                dependencies(0) = "~/OP/PatientSchemeChange.aspx"
                dependencies(1) = "~/OP/PatientSchemeChange.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Runs on every construction, not only the first. ScriptTimeout is in seconds, so
            ' 30,000,000 is about 347 days (30,000,000 / 86,400), which in effect removes the
            ' request time limit.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of Page_Load-style handlers by method name,
        ''' so page events reach only handlers that are attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As Global.System.Web.UI.ScriptManager
            Dim __ctrl As Global.System.Web.UI.ScriptManager = New Global.System.Web.UI.ScriptManager()
            ' Storing the new control in the inherited member lets the page's other code reach it;
            ' every builder below follows the same pattern.
            Me.ScriptManager1 = __ctrl
            __ctrl.ID = "ScriptManager1"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Global.System.Web.UI.Control)
            Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                <div class=""divNormalMessage"">" & vbCrLf & "                    Processing.. Please Wait..." & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As Global.System.Web.UI.UpdateProgress
            Dim __ctrl As Global.System.Web.UI.UpdateProgress = New Global.System.Web.UI.UpdateProgress()
            Me.divLoadMessage = __ctrl
            ' No AssociatedUpdatePanelID is set, so this progress template appears during any
            ' asynchronous postback on the page, not just one panel's.
            __ctrl.ProgressTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            __ctrl.ID = "divLoadMessage"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidOpnKey() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hidOpnKey = __ctrl
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidOpnKey"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidMode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hidMode = __ctrl
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidMode"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtPatient() As Global.System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtPatient = __ctrl
            ' TemplateControl is set to this page because the input is created inside the update
            ' panel's template rather than directly under the page.
            __ctrl.TemplateControl = Me
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtPatient"
            ' The Mandatory class is only a marker on the rendered element; nothing in this class
            ' checks that the field is filled.
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivScheme() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.divScheme = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "divScheme"
            ' A focusable div (tabindex 12) that holds only a whitespace literal when built; any
            ' scheme text it shows is put there at run time.
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "12")
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2 DivText")
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:95%;")
            Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidSchemeCode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hidSchemeCode = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidSchemeCode"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnVisitNo() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnVisitNo = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnVisitNo"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtScheme() As Global.System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtScheme = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtScheme"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:95%;")
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnschemecode() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnschemecode = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnschemecode"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltdLabelValidFrom() As Global.System.Web.UI.HtmlControls.HtmlTableCell
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
            Me.tdLabelValidFrom = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "tdLabelValidFrom"
            ' With Visible False the cell and its "Valid From" text are not rendered at all, so
            ' client script cannot find it until server code sets Visible to True.
            __ctrl.Visible = False
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
            Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                             Valid From " & vbCrLf & "                                             "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtvalidFrom() As Global.System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtvalidFrom = __ctrl
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtvalidFrom"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:80%;")
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltdValidFrom() As Global.System.Web.UI.HtmlControls.HtmlTableCell
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
            Me.tdValidFrom = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "tdValidFrom"
            ' Because this cell starts invisible, its child txtvalidFrom is not rendered either,
            ' although the field is still assigned and readable on the server.
            __ctrl.Visible = False
            Dim validFromInput As Global.System.Web.UI.HtmlControls.HtmlInputText
            Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                              "))
            ' The input is built as a child of this cell rather than at template level, so its
            ' visibility always follows tdValidFrom.
            validFromInput = Me.__BuildControltxtvalidFrom()
            __parser.AddParsedSubObject(validFromInput)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(" " & vbCrLf & "                                             "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltdLabelValidTo() As Global.System.Web.UI.HtmlControls.HtmlTableCell
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
            Me.tdLabelValidTo = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "tdLabelValidTo"
            __ctrl.Visible = False
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "font-weight:bold;")
            Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                             Valid To " & vbCrLf & "                                             "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtValidTo() As Global.System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText = New Global.System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtValidTo = __ctrl
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtValidTo"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:60%;")
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltdValidTo() As Global.System.Web.UI.HtmlControls.HtmlTableCell
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlTableCell = New Global.System.Web.UI.HtmlControls.HtmlTableCell("td")
            Me.tdValidTo = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "tdValidTo"
            ' Same as the Valid From pair: the cell, and with it txtValidTo, stays out of the HTML
            ' until server code makes it visible.
            __ctrl.Visible = False
            Dim validToInput As Global.System.Web.UI.HtmlControls.HtmlInputText
            Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                              "))
            validToInput = Me.__BuildControltxtValidTo()
            __parser.AddParsedSubObject(validToInput)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(" " & vbCrLf & "                                             "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblPatName() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            ' A server-side label element created with no text; it shows patient data only after
            ' InnerText or InnerHtml is set at run time.
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")
            Me.lblPatName = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "lblPatName"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "ValueText")
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "margin-left: 4%;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblAddress() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")
            Me.lblAddress = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "lblAddress"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "ValueText")
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "margin-left: 4%;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblMobile() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")
            Me.lblMobile = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "lblMobile"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "ValueText")
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "margin-left: 4%; ")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Global.System.Web.UI.Control)
            Dim patientInput As Global.System.Web.UI.HtmlControls.HtmlInputText
            Dim validToCell As Global.System.Web.UI.HtmlControls.HtmlTableCell
            Dim patNameLabel, addressLabel, mobileLabel, schemeDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
            Dim schemeCodeHidden, visitNoHidden As Global.System.Web.UI.HtmlControls.HtmlInputHidden
            Dim schemeInput As Global.System.Web.UI.HtmlControls.HtmlInputText
            Dim newSchemeCodeHidden As Global.System.Web.UI.HtmlControls.HtmlInputHidden
            Dim labelValidFromCell, validFromCell, labelValidToCell As Global.System.Web.UI.HtmlControls.HtmlTableCell
            Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
            ' The resource is the bytes of OP/PatientSchemeChange.aspx: each offset/length pair is
            ' where that static text stands in the markup, and is valid only for that exact markup.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3567, 360, True))
            patientInput = Me.__BuildControltxtPatient()
            __parser.AddParsedSubObject(patientInput)
            ' Only elements that need server access are controls; the static text between them,
            ' such as table tags, is sliced from the resource.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3997, 316, True))
            schemeDiv = Me.__BuildControldivScheme()
            __parser.AddParsedSubObject(schemeDiv)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                    "))
            schemeCodeHidden = Me.__BuildControlhidSchemeCode()
            __parser.AddParsedSubObject(schemeCodeHidden)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                                        "))
            visitNoHidden = Me.__BuildControlhdnVisitNo()
            __parser.AddParsedSubObject(visitNoHidden)
            ' The slice at 4697 covers 271 bytes, ending before 4968; the scheme input appended
            ' next renders its own element in place of its markup.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4697, 271, True))
            schemeInput = Me.__BuildControltxtScheme()
            __parser.AddParsedSubObject(schemeInput)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                             "))
            newSchemeCodeHidden = Me.__BuildControlhdnschemecode()
            __parser.AddParsedSubObject(newSchemeCodeHidden)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5159, 132, True))
            labelValidFromCell = Me.__BuildControltdLabelValidFrom()
            __parser.AddParsedSubObject(labelValidFromCell)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                              "))
            validFromCell = Me.__BuildControltdValidFrom()
            __parser.AddParsedSubObject(validFromCell)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                              "))
            labelValidToCell = Me.__BuildControltdLabelValidTo()
            __parser.AddParsedSubObject(labelValidToCell)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                                              "))
            validToCell = Me.__BuildControltdValidTo()
            __parser.AddParsedSubObject(validToCell)
            ' This slice ends before byte 6748 (6290 + 458), and the next starts at 6837. The 89
            ' bytes between them are where lblPatName stands in the markup, and the label renders
            ' itself in their place.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6290, 458, True))
            patNameLabel = Me.__BuildControllblPatName()
            __parser.AddParsedSubObject(patNameLabel)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6837, 133, True))
            addressLabel = Me.__BuildControllblAddress()
            __parser.AddParsedSubObject(addressLabel)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7059, 132, True))
            mobileLabel = Me.__BuildControllblMobile()
            __parser.AddParsedSubObject(mobileLabel)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7280, 111, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As Global.System.Web.UI.AsyncPostBackTrigger
            Dim __ctrl As Global.System.Web.UI.AsyncPostBackTrigger = New Global.System.Web.UI.AsyncPostBackTrigger()
            __ctrl.ControlID = "btnAddScheme"
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As Global.System.Web.UI.UpdatePanelTriggerCollection)
            Dim trigger As Global.System.Web.UI.AsyncPostBackTrigger = Me.__BuildControl__control5()
            __ctrl.Add(trigger)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As Global.System.Web.UI.UpdatePanel
            Dim __ctrl As Global.System.Web.UI.UpdatePanel = New Global.System.Web.UI.UpdatePanel()
            Me.UpdatePanel1 = __ctrl
            ' The content is not built here. The panel calls __BuildControl__control3 when it
            ' instantiates its template, and only then are fields such as txtPatient and
            ' lblPatName assigned.
            __ctrl.ContentTemplate = New Global.System.Web.UI.CompiledTemplateBuilder(New Global.System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            __ctrl.ID = "UpdatePanel1"
            ' btnAddScheme is built later, in form1 outside the panel, so this trigger is what
            ' makes its click refresh the panel asynchronously instead of posting back the whole
            ' page.
            Me.__BuildControl__control4(__ctrl.Triggers)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnAddScheme() As Global.System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnAddScheme = __ctrl
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnAddScheme"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
            ' The caption "Change Scheme" is set through Value, which becomes the rendered value
            ' attribute of the button.
            __ctrl.Value = "Change Scheme"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "min-width:100px;height:30px;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnRemove() As Global.System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnRemove = __ctrl
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnRemove"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "min-width:100px;height:30px;")
            __ctrl.Value = "Remove Scheme"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnClose() As Global.System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnClose = __ctrl
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnClose"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
            __ctrl.Value = "Close"
            CType(__ctrl, Global.System.Web.UI.IAttributeAccessor).SetAttribute("style", "min-width:100px;height:30px;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As Global.System.Web.UI.HtmlControls.HtmlForm
            Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlForm = New Global.System.Web.UI.HtmlControls.HtmlForm()
            Me.form1 = __ctrl
            __ctrl.ID = "form1"
            Dim scriptManager As Global.System.Web.UI.ScriptManager
            Dim loadMessage As Global.System.Web.UI.UpdateProgress
            Dim opnKeyHidden, modeHidden As Global.System.Web.UI.HtmlControls.HtmlInputHidden
            Dim updatePanel As Global.System.Web.UI.UpdatePanel
            Dim addSchemeButton, removeButton, closeButton As Global.System.Web.UI.HtmlControls.HtmlInputButton
            Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "        "))
            scriptManager = Me.__BuildControlScriptManager1()
            __parser.AddParsedSubObject(scriptManager)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "        "))
            loadMessage = Me.__BuildControldivLoadMessage()
            __parser.AddParsedSubObject(loadMessage)
            ' divMessage is plain markup, not a server control, so server code has no member for
            ' it; it starts hidden with display: none.
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "        <div id=""divMessage"" class=""divNormalMessage"" style=""display: none"">" & vbCrLf & "        </div>" & vbCrLf & "     " & vbCrLf & "                "))
            opnKeyHidden = Me.__BuildControlhidOpnKey()
            __parser.AddParsedSubObject(opnKeyHidden)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                "))
            modeHidden = Me.__BuildControlhidMode()
            __parser.AddParsedSubObject(modeHidden)
            ' As in the template, the offsets are where these texts stand in the markup; so are
            ' those of the head that rendering reads.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3482, 9, True))
            updatePanel = Me.__BuildControlUpdatePanel1()
            __parser.AddParsedSubObject(updatePanel)
            ' This 112-byte slice starting at 7564 is the static markup between the update panel
            ' and the first button.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7564, 112, True))
            addSchemeButton = Me.__BuildControlbtnAddScheme()
            __parser.AddParsedSubObject(addSchemeButton)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(vbCrLf & "                   "))
            removeButton = Me.__BuildControlbtnRemove()
            __parser.AddParsedSubObject(removeButton)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(" " & vbCrLf & "                      "))
            closeButton = Me.__BuildControlbtnClose()
            __parser.AddParsedSubObject(closeButton)
            __parser.AddParsedSubObject(New Global.System.Web.UI.LiteralControl(" " & vbCrLf & "                </div>" & vbCrLf & "               " & vbCrLf & "          " & vbCrLf & "        " & vbCrLf & "          " & vbCrLf & "          " & vbCrLf & "    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As op_patientschemechange_aspx)
            Me.InitializeCulture()
            Dim form As Global.System.Web.UI.HtmlControls.HtmlForm = Me.__BuildControlform1()
            Dim __parser As Global.System.Web.UI.IParserAccessor = __ctrl
            ' The form is the only child added to the page, which the render method depends on
            ' when it renders Controls(0).
            __parser.AddParsedSubObject(form)
            ' Replaces default child rendering with __Render__control1, which writes the markup
            ' around the form itself.
            __ctrl.SetRenderMethodDelegate(New Global.System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the whole response: a resource slice, the HoCode session value twice inside
        ''' inline script, a second slice, the form, and the closing tags. parameterContainer is
        ''' this page.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As Global.System.Web.UI.HtmlTextWriter, ByVal parameterContainer As Global.System.Web.UI.Control)
            ' Writes resource bytes 119 through 746 (119 + 628 − 1); the first 119 bytes of the
            ' resource are not written here.
            Me.WriteUTF8ResourceString(__w, 119, 628, True)
            ' Writing Nothing produces no output, so this call does not fail when HoCode is absent.
            ' The value is written as is inside a single-quoted JavaScript string.
            __w.Write(Session("HoCode"))
            ' The literal after the raw value ends the length test and begins assigning HCode, so
            ' the session value is written a second time as that string's content.
            __w.Write(".toString()'.length > 0) {" & vbCrLf & "                            HCode = '")
            ' Convert.ToString gives "" when HoCode is absent, so the page still renders.
            __w.Write(Convert.ToString(Session("HoCode")))
            ' Resumes at byte 866 and runs through 2845 (866 + 1980 − 1); the resource bytes from
            ' 747 to 865 are skipped, and the session writes above stand in their place.
            Me.WriteUTF8ResourceString(__w, 866, 1980, True)
            ' Renders the form built in __BuildControlTree; adding any control to the page ahead
            ' of it would shift index 0 and render that control instead.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Marks Form, QueryString and Cookies for request validation, which then runs when
            ' each collection is first read.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 120632725
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class

End Namespace
