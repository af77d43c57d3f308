Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
Public Class labresult_bloodgroupdetermresultentry_aspx
    Inherits Global.LabResult_BloodGroupDetermResultEntry
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared __initialized As Boolean

    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/LabResult/BloodGroupDetermResultEntry.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies(1) As String
            dependencies(0) = "~/LabResult/BloodGroupDetermResultEntry.aspx"
            dependencies(1) = "~/LabResult/BloodGroupDetermResultEntry.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim ctrl As ScriptManager = New ScriptManager()
        Me.ScriptManager1 = ctrl
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control2(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"">" & vbCrLf & "                    Processing.. Please Wait...</div>" & vbCrLf & "            "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControldivLoadMessage() As UpdateProgress
        Dim ctrl As UpdateProgress = New UpdateProgress()
        Me.divLoadMessage = ctrl
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
        ctrl.ID = "divLoadMessage"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivPtId() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivPtId = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivPtId"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivPtName() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivPtName = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivPtName"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivPtAge() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivPtAge = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivPtAge"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", " ")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivPtype() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivPtype = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivPtype"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivBillNo() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivBillNo = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivBillNo"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivSample() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivSample = ctrl
        ctrl.ID = "DivSample"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDvSample() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DvSample = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DvSample"
        Dim sampleDiv As HtmlGenericControl
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                                    Sample #</div>" & vbCrLf & "                                "))
        sampleDiv = Me.__BuildControlDivSample()
        parser.AddParsedSubObject(sampleDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                     "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhidSex() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidSex = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSex"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhidDayAge() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidDayAge = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDayAge"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhidMothAge() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidMothAge = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidMothAge"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhidYearAge() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidYearAge = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidYearAge"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivDoctor() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivDoctor = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivDoctor"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivpatType() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivpatType = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivpatType"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-right:2px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivHospitalClinic() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivHospitalClinic = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivHospitalClinic"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivSampleTime() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivSampleTime = ctrl
        ctrl.ID = "DivSampleTime"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivElapse() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivElapse = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivElapse"
        Dim sampleTimeDiv As HtmlGenericControl
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <div class=""bedshift_popup_txt1"">" & vbCrLf & "                                        Elapsed Time" & vbCrLf & "                                    </div>" & vbCrLf & "                                    "))
        sampleTimeDiv = Me.__BuildControlDivSampleTime()
        parser.AddParsedSubObject(sampleTimeDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivworkListNo() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivworkListNo = ctrl
        ctrl.ID = "DivworkListNo"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDivworkList() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivworkList = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivworkList"
        Dim workListNoDiv As HtmlGenericControl
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                                    Worklist #</div>" & vbCrLf & "                                "))
        workListNoDiv = Me.__BuildControlDivworkListNo()
        parser.AddParsedSubObject(workListNoDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlHidBmcCnt() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.HidBmcCnt = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidBmcCnt"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlHidBmcSlno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.HidBmcSlno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidBmcSlno"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhidPTC_SLNO() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidPTC_SLNO = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidPTC_SLNO"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlHidPD_CODE() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.HidPD_CODE = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidPD_CODE"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControllblProcedure() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblProcedure = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblProcedure"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtBloodGroup() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        Me.txtBloodGroup = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 58%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtBloodGroup"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlHidBloodGroup() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.HidBloodGroup = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidBloodGroup"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlHidRhType() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.HidRhType = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidRhType"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkANega() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.chkANega = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkANega"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: right;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkBnega() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.chkBnega = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkBnega"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: right;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkABNega() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.chkABNega = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkABNega"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: right;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkDNega() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.chkDNega = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkDNega"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: right;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkAC() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.chkAC = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkAC"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: right;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkBC() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.chkBC = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkBC"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: right;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkOC() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.chkOC = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkOC"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: right;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkSC() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.chkSC = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkSC"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: right;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkLectin() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.chkLectin = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkLectin"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: right;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkAntiH() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.chkAntiH = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chkAntiH"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: right;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtRemarks() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        Me.txtRemarks = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtRemarks"
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "190")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 111.5%; margin-top: 4px;")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtDoneBy() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        Me.txtDoneBy = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Disabled = True
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 73%;")
        ctrl.ID = "txtDoneBy"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlHidDoneby() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.HidDoneby = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidDoneby"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlBtnGetFactor() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.BtnGetFactor = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "BtnGetFactor"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlChkHideresult() As System.Web.UI.WebControls.CheckBox
        Dim ctrl As System.Web.UI.WebControls.CheckBox = New System.Web.UI.WebControls.CheckBox()
        Me.ChkHideresult = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ChkHideresult"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold")
        ctrl.Text = "Hide Result"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlchkproresult() As System.Web.UI.WebControls.CheckBox
        Dim ctrl As System.Web.UI.WebControls.CheckBox = New System.Web.UI.WebControls.CheckBox()
        Me.chkproresult = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "chkproresult"
        ctrl.Enabled = False
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 1%; font-weight: bold;")
        ctrl.Text = "Provisional Result"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnViewpreResult() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnViewpreResult = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnViewpreResult"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:100px;height:30px;")
        ctrl.Value = "View Previous"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click Here To View previous entered result in  same bill")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnSave() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnSave = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnSave"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: block;width:100px;height:30px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "S")
        ctrl.Value = "Save [Alt+S]"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click Here To Save")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton  eventSave")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnPrint() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnPrint = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Disabled = True
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "P")
        ctrl.ID = "btnPrint"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:100px;height:30px;" & vbCrLf & "                      ")
        ctrl.Value = "Print [Alt+P]"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click Here To Print Result")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton eventPreview")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnclose() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnclose = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnclose"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:100px;height:30px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "O")
        ctrl.Value = "Close [Alt+O]"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click Here To Close Window")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton eventNew")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnTempSave() As HtmlInputSubmit
        Dim ctrl As HtmlInputSubmit = New HtmlInputSubmit()
        Me.btnTempSave = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btnTempSave"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "submit")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 30px; width: 100px;display :none ")
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control3(ByVal __ctrl As Control)
        Dim ctlPtId As HtmlGenericControl
        Dim ctlYearAge As HtmlInputHidden
        Dim ctlDoctor, ctlPatType, ctlHospitalClinic, ctlElapse, ctlWorkList As HtmlGenericControl
        Dim ctlBmcCnt, ctlBmcSlno, ctlPtcSlno, ctlPdCode As HtmlInputHidden
        Dim ctlPtName, ctlProcedure As HtmlGenericControl
        Dim ctlBloodGroupText As HtmlInputText
        Dim ctlBloodGroup, ctlRhType As HtmlInputHidden
        Dim ctlANega, ctlBNega, ctlABNega, ctlDNega, ctlAC, ctlBC As HtmlInputCheckBox
        Dim ctlPtAge As HtmlGenericControl
        Dim ctlOC, ctlSC, ctlLectin, ctlAntiH As HtmlInputCheckBox
        Dim ctlRemarks As HtmlTextArea
        Dim ctlDoneByText As HtmlInputText
        Dim ctlDoneBy As HtmlInputHidden
        Dim ctlGetFactor As HtmlInputButton
        Dim ctlHideResult, ctlProResult As System.Web.UI.WebControls.CheckBox
        Dim ctlPtype As HtmlGenericControl
        Dim ctlViewPreResult, ctlSave, ctlPrint, ctlClose As HtmlInputButton
        Dim ctlTempSave As HtmlInputSubmit
        Dim ctlBillNo, ctlSample As HtmlGenericControl
        Dim ctlSex, ctlDayAge, ctlMonthAge As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 868, True))
        ctlPtId = Me.__BuildControlDivPtId()
        parser.AddParsedSubObject(ctlPtId)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         " & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                                    Patient Name</div>" & vbCrLf & "                                "))
        ctlPtName = Me.__BuildControlDivPtName()
        parser.AddParsedSubObject(ctlPtName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                 <div class=""bedshift_popup_txt1"">" & vbCrLf & "                                    Gender/Age</div>" & vbCrLf & "                                "))
        ctlPtAge = Me.__BuildControlDivPtAge()
        parser.AddParsedSubObject(ctlPtAge)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlPtype = Me.__BuildControlDivPtype()
        parser.AddParsedSubObject(ctlPtype)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(868, 280, True))
        ctlBillNo = Me.__BuildControlDivBillNo()
        parser.AddParsedSubObject(ctlBillNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                     " & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                               "))
        ctlSample = Me.__BuildControlDvSample()
        parser.AddParsedSubObject(ctlSample)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                           " & vbCrLf & vbCrLf & "                                "))
        ctlSex = Me.__BuildControlhidSex()
        parser.AddParsedSubObject(ctlSex)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlDayAge = Me.__BuildControlhidDayAge()
        parser.AddParsedSubObject(ctlDayAge)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlMonthAge = Me.__BuildControlhidMothAge()
        parser.AddParsedSubObject(ctlMonthAge)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlYearAge = Me.__BuildControlhidYearAge()
        parser.AddParsedSubObject(ctlYearAge)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                      " & vbCrLf & "                                 <div class=""bedshift_popup_txt1"">" & vbCrLf & "                                    Doctor</div>" & vbCrLf & "                                "))
        ctlDoctor = Me.__BuildControlDivDoctor()
        parser.AddParsedSubObject(ctlDoctor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                " & vbCrLf & "     "))
        ctlPatType = Me.__BuildControlDivpatType()
        parser.AddParsedSubObject(ctlPatType)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1148, 293, True))
        ctlHospitalClinic = Me.__BuildControlDivHospitalClinic()
        parser.AddParsedSubObject(ctlHospitalClinic)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
        ctlElapse = Me.__BuildControlDivElapse()
        parser.AddParsedSubObject(ctlElapse)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
        ctlWorkList = Me.__BuildControlDivworkList()
        parser.AddParsedSubObject(ctlWorkList)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1441, 342, True))
        ctlBmcCnt = Me.__BuildControlHidBmcCnt()
        parser.AddParsedSubObject(ctlBmcCnt)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlBmcSlno = Me.__BuildControlHidBmcSlno()
        parser.AddParsedSubObject(ctlBmcSlno)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlPtcSlno = Me.__BuildControlhidPTC_SLNO()
        parser.AddParsedSubObject(ctlPtcSlno)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlPdCode = Me.__BuildControlHidPD_CODE()
        parser.AddParsedSubObject(ctlPdCode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <h1 style=""padding: 3px; margin-top: 0px;"" class=""TDisplay"">" & vbCrLf & "                        Procedure :" & vbCrLf & "                        "))
        ctlProcedure = Me.__BuildControllblProcedure()
        parser.AddParsedSubObject(ctlProcedure)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1783, 327, True))
        ctlBloodGroupText = Me.__BuildControltxtBloodGroup()
        parser.AddParsedSubObject(ctlBloodGroupText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                          " & vbCrLf & "                            "))
        ctlBloodGroup = Me.__BuildControlHidBloodGroup()
        parser.AddParsedSubObject(ctlBloodGroup)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ctlRhType = Me.__BuildControlHidRhType()
        parser.AddParsedSubObject(ctlRhType)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2110, 765, True))
        ctlANega = Me.__BuildControlchkANega()
        parser.AddParsedSubObject(ctlANega)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2875, 308, True))
        ctlBNega = Me.__BuildControlchkBnega()
        parser.AddParsedSubObject(ctlBNega)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3183, 268, True))
        ctlABNega = Me.__BuildControlchkABNega()
        parser.AddParsedSubObject(ctlABNega)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3451, 266, True))
        ctlDNega = Me.__BuildControlchkDNega()
        parser.AddParsedSubObject(ctlDNega)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3717, 340, True))
        ctlAC = Me.__BuildControlchkAC()
        parser.AddParsedSubObject(ctlAC)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4057, 390, True))
        ctlBC = Me.__BuildControlchkBC()
        parser.AddParsedSubObject(ctlBC)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4447, 425, True))
        ctlOC = Me.__BuildControlchkOC()
        parser.AddParsedSubObject(ctlOC)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4872, 348, True))
        ctlSC = Me.__BuildControlchkSC()
        parser.AddParsedSubObject(ctlSC)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5220, 433, True))
        ctlLectin = Me.__BuildControlchkLectin()
        parser.AddParsedSubObject(ctlLectin)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5653, 370, True))
        ctlAntiH = Me.__BuildControlchkAntiH()
        parser.AddParsedSubObject(ctlAntiH)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6023, 460, True))
        ctlRemarks = Me.__BuildControltxtRemarks()
        parser.AddParsedSubObject(ctlRemarks)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6483, 327, True))
        ctlDoneByText = Me.__BuildControltxtDoneBy()
        parser.AddParsedSubObject(ctlDoneByText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ctlDoneBy = Me.__BuildControlHidDoneby()
        parser.AddParsedSubObject(ctlDoneBy)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "            " & vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & "          " & vbCrLf & "       " & vbCrLf & "                   </div>" & vbCrLf & "           " & vbCrLf & "            "))
        ctlGetFactor = Me.__BuildControlBtnGetFactor()
        parser.AddParsedSubObject(ctlGetFactor)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6810, 357, True))
        ctlHideResult = Me.__BuildControlChkHideresult()
        parser.AddParsedSubObject(ctlHideResult)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ctlProResult = Me.__BuildControlchkproresult()
        parser.AddParsedSubObject(ctlProResult)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                      </div>" & vbCrLf & vbCrLf & "                 <div style=""float: right;width: 45%;"">" & vbCrLf & "                          <table style=""float:right;"">" & vbCrLf & vbCrLf & "                        <tr>" & vbCrLf & "                            <td>" & vbCrLf & "                                " & vbTab))
        ctlViewPreResult = Me.__BuildControlbtnViewpreResult()
        parser.AddParsedSubObject(ctlViewPreResult)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                 "))
        ctlSave = Me.__BuildControlbtnSave()
        parser.AddParsedSubObject(ctlSave)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & " "))
        ctlPrint = Me.__BuildControlbtnPrint()
        parser.AddParsedSubObject(ctlPrint)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                   "))
        ctlClose = Me.__BuildControlbtnclose()
        parser.AddParsedSubObject(ctlClose)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                 "))
        ctlTempSave = Me.__BuildControlbtnTempSave()
        parser.AddParsedSubObject(ctlTempSave)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "          " & vbCrLf & "            </div>" & vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlupdMessage() As UpdatePanel
        Dim ctrl As UpdatePanel = New UpdatePanel()
        Me.updMessage = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
        ctrl.ID = "updMessage"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlDischargeRequest() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        Me.DischargeRequest = ctrl
        ctrl.ID = "DischargeRequest"
        Dim scriptManager As ScriptManager
        Dim loadMessage As UpdateProgress
        Dim messagePanel As UpdatePanel
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        scriptManager = Me.__BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      "))
        loadMessage = Me.__BuildControldivLoadMessage()
        parser.AddParsedSubObject(loadMessage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        messagePanel = Me.__BuildControlupdMessage()
        parser.AddParsedSubObject(messagePanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <!--SummaryDiv""-->" & vbCrLf & "    "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControlTree(ByVal __ctrl As labresult_bloodgroupdetermresultentry_aspx)
        Me.InitializeCulture()
        Dim form As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7167, 13789, True))
        form = Me.__BuildControlDischargeRequest()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1810648941
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
