' Runs an ASP.NET page where a lab technician records a blood group determination for one test on
' a bill, chosen by the BmcSlno, bmcCnt, PdCode and Pdsubcode request values. On first load it
' stores the user's menu rights in ViewState and reads the lab parameters. It then fills the
' patient header from a normal-value query and restores any saved determination, turning each
' stored "P"/"N" flag into a reaction checkbox. Postbacks can pull default reactions for the
' chosen group, save the checkboxes with group, technician, remarks, hide and provisional marks,
' print this test's result, or preview earlier results. Printing and preview both put a DataTable
' of result keys in Session("PrintData") and ask the browser to open ResultPrintPreview.aspx. Both
' skip results whose printed flag is "B", and also hidden ones unless the user has the
' ALLOW_TO_VIEW_HIDDEN_RESU right.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Text.RegularExpressions

''' <summary>
''' The keys of the record being edited (bill serial, count, test code, blood group, Rh type,
''' technician, patient serial) are kept in hidden inputs, so postback handlers read them from the
''' form; the print and preview handlers also read BmcSlno and bmcCnt straight from the request.
''' </summary>
Public Class LabResult_BloodGroupDetermResultEntry
    Inherits System.Web.UI.Page

    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    Protected WithEvents DivPtId As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivPtName As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivPtAge As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivPtype As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivBillNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivSample As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DvSample As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Hidden copies of the patient's sex code and age parts are written on first load; an age part
    ''' that is null in the result row is stored as 0.
    ''' </summary>
    Protected WithEvents hidSex As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidDayAge As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidMothAge As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidYearAge As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents DivDoctor As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivpatType As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivHospitalClinic As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivSampleTime As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivElapse As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivworkListNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivworkList As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Bill count and bill serial are copied from the query string on load and sent back with the
    ''' save.
    ''' </summary>
    Protected WithEvents HidBmcCnt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HidBmcSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Stays empty until a saved determination exists; the save call returns the patient serial,
    ''' which is written back here so later saves from the same page carry it.
    ''' </summary>
    Protected WithEvents hidPTC_SLNO As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Starts as the test sub-code from the result row and is replaced by PD_CODE when a saved
    ''' determination is found; the save sends it as both test code and sub-code.
    ''' </summary>
    Protected WithEvents HidPD_CODE As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents lblProcedure As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtBloodGroup As Global.System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' Holds the selected group's code, while txtBloodGroup only shows the group name; saving is
    ''' refused while this value is blank.
    ''' </summary>
    Protected WithEvents HidBloodGroup As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HidRhType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents chkANega As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkBnega As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkABNega As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkDNega As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkAC As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkBC As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkOC As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkSC As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkLectin As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkAntiH As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents txtRemarks As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtDoneBy As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents HidDoneby As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BtnGetFactor As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Checked for VIP and VVIP patients or when the stored hide flag is "Y"; while checked,
    ''' printing needs the ALLOW_TO_VIEW_HIDDEN_RESU right, and saving sends "Y".
    ''' </summary>
    Protected WithEvents ChkHideresult As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkproresult As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents btnViewpreResult As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnPrint As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnclose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnTempSave As Global.System.Web.UI.HtmlControls.HtmlInputSubmit
    Protected WithEvents updMessage As Global.System.Web.UI.UpdatePanel
    Protected WithEvents DischargeRequest As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Page-wide helper for the session check, client scripts and logging, used by Page_Load and
    ''' the print handler; the other handlers create their own instance.
    ''' </summary>
    Dim _genFn As New GenFunction
    ''' <summary>
    ''' All loading happens only on the first request; postbacks keep the controls and the ViewState
    ''' rights table as they were.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            Try
                ' LoadRights must run before LoadLabResult, because LoadLabResult reads the rights
                ' table it leaves in ViewState. An exception from CheckSession or LoadRights lands
                ' in the catch below, while LoadLabResult reports its own failures.
                _genFn.CheckSession()
                LoadRights()
                LoadLabResult()
            Catch ex As Exception
                Dim objGen As New GenFunction
                objGen.RunScript(Me, "ShowError('Warning','Failed to load data. ');", True)
                objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Loads the user's rights for the "LR" menu and uses the lab parameters for the current
    ''' hospital and lab to show or hide the worklist and sample blocks.
    ''' </summary>
    Private Sub LoadRights()
        Dim _LabResultBll As LabResultBLL
        Dim _Menu As New MenuBLL
        Dim dt As DataTable
        ' The rights table is kept in ViewState so postback handlers can look up single
        ' CMENU_UNIQUEID entries without querying again.
        dt = _Menu.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "LR", "S", "")
        Me.ViewState("Rights") = dt
        Dim _LabParam As LABParameterSettingDTO
        Dim WorklistRqrd As Char
        Dim ScRequired As Char
        _LabResultBll = New LabResultBLL
        _LabParam = _LabResultBll.GetLabParameter(Session("HoCode"), Session("LbCode"))
        WorklistRqrd = _LabParam.WorkListRequired
        ' Only "Y" shows the worklist block; any other value, blank included, hides it.
        If WorklistRqrd = "Y" Then
            DivworkList.Visible = True
        Else
            DivworkList.Visible = False
        End If
        ScRequired = _LabParam.SCRequired

        ' This test runs the other way: only "N" hides the sample block, so any other value, blank
        ' included, shows it.
        If ScRequired = "N" Then
            DvSample.Visible = False
        Else
            DvSample.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Fills the header from the first row of the normal-value query, then overlays any saved
    ''' determination, and finally sets control states from the rights table. Any failure, such as a
    ''' missing Pdsubcode or OutletCode value, is logged and shown as one warning.
    ''' </summary>
    Private Sub LoadLabResult()
        Dim genfn As New GenFunction
        Try
            Dim BmcSlno As String
            Dim bmcCnt As String
            Dim strCond As String
            Dim pdCode As String
            Dim sex As String
            Dim dslabResult As DataTable
            Dim dtSample As DataTable
            Dim _LabResultBll As LabResultBLL
            Dim _StokUnit As String
            Dim ageText As String
            Dim patientName As String
            Dim pdsubcode As String
            _LabResultBll = New LabResultBLL
            ' These request values identify the bill, its count and the test; the first two are
            ' copied into hidden fields for later postbacks.
            BmcSlno = Request("BmcSlno")
            bmcCnt = Request("bmcCnt")
            _StokUnit = Session("OutletCode").ToString.Trim
            pdCode = Request("PdCode")
            HidBmcSlno.Value = BmcSlno
            HidBmcCnt.Value = bmcCnt
            pdsubcode = Request("Pdsubcode")
            ' An extra condition passed to GetNormalValueResult that narrows the result to one
            ' test sub-code; quotes in the value are doubled before it is placed in the literal.
            strCond = "AND  testresult.TSC_PDCODESUB = '" & pdsubcode.Trim.Replace("'", "''") & "'"
            ageText = ""
            patientName = ""
            dslabResult = _LabResultBll.GetNormalValueResult(BmcSlno, "", _StokUnit, Session("HoCode"), pdCode, bmcCnt, "", strCond)
            ' If no row comes back, the header stays blank and HidPD_CODE stays empty, so the
            ' saved-result lookup below runs with an empty test code.
            If dslabResult.Rows.Count > 0 Then
                ' The sub-code from the result row becomes the test code sent to the saved-result
                ' lookup and the save.
                HidPD_CODE.Value = IIf(IsDBNull(dslabResult.Rows(0)("TSC_PDCODESUB")) = True, "", dslabResult.Rows(0)("TSC_PDCODESUB"))

                DivBillNo.InnerText = IIf(IsDBNull(dslabResult.Rows(0)("BM_NO")) = True, "", dslabResult.Rows(0)("BM_NO"))
                ' The alias and name are joined with ". ", and then any double dot is collapsed:
                ' alias "Mr." and name "RAVI" give "Mr.. RAVI", which becomes "Mr. RAVI". An empty
                ' alias leaves a leading ". ".
                patientName = Replace(IIf(IsDBNull(dslabResult.Rows(0)("Sac_Alias")) = True, "", dslabResult.Rows(0)("Sac_Alias")) & ". " & IIf(IsDBNull(dslabResult.Rows(0)("PTC_NAME")) = True, "", dslabResult.Rows(0)("PTC_NAME")), "..", ".")

                ' Only positive parts are added, so year 2, month 0 and day 5 give "2Y 5D"; if all
                ' are zero the age text stays empty.
                If Not IsDBNull(dslabResult.Rows(0)("PTN_YEARAGE")) Then
                    If dslabResult.Rows(0)("PTN_YEARAGE") > 0 Then
                        ageText = ageText + dslabResult.Rows(0)("PTN_YEARAGE").ToString & "Y "
                    End If
                End If

                If Not IsDBNull(dslabResult.Rows(0)("PTN_MONTHAGE")) Then
                    If dslabResult.Rows(0)("PTN_MONTHAGE") > 0 Then
                        ageText = ageText + dslabResult.Rows(0)("PTN_MONTHAGE").ToString & "M "
                    End If
                End If
                If Not IsDBNull(dslabResult.Rows(0)("PTN_DAYAGE")) Then
                    If dslabResult.Rows(0)("PTN_DAYAGE") > 0 Then
                        ageText = ageText + dslabResult.Rows(0)("PTN_DAYAGE").ToString & "D"
                    End If
                End If
                DivDoctor.InnerText = IIf(Not IsDBNull(dslabResult.Rows(0)("DOC_NAME")), dslabResult.Rows(0)("DOC_NAME"), "")
                DivPtId.InnerText = IIf(Not IsDBNull(dslabResult.Rows(0)("PT_NO")), dslabResult.Rows(0)("PT_NO"), "")
                ' Single-letter sex codes are turned into words, and any code not listed falls to
                ' "Other".
                Select Case dslabResult.Rows(0)("PTC_SEX")
                    Case "M"
                        sex = "Male"
                    Case "F"
                        sex = "Female"
                    Case "T"
                        sex = "Transgender"
                    Case "O"
                        sex = "Other"
                    Case Else
                        sex = "Other"
                End Select
                ' A blank or null in/out-patient code leaves the legend empty; only "I" and "O"
                ' set a class and text.
                If Not IsDBNull(dslabResult.Rows(0)("BMC_IPOP")) Then
                    If dslabResult.Rows(0)("BMC_IPOP").Trim.Length > 0 Then
                        Select Case dslabResult.Rows(0)("BMC_IPOP").Trim
                            Case "I" 'IP
                                DivpatType.Attributes.Add("class", "IP Legend")
                                DivpatType.InnerText = "IP"
                            Case "O"
                                DivpatType.Attributes.Add("class", "OP Legend")
                                DivpatType.InnerText = "OP"
                        End Select
                    End If
                End If
                DivPtName.InnerText = patientName
                DivPtAge.InnerText = sex & "/" & ageText
                hidSex.Value = IIf(Not IsDBNull(dslabResult.Rows(0)("PTC_SEX")), dslabResult.Rows(0)("PTC_SEX"), "")
                hidDayAge.Value = IIf(Not IsDBNull(dslabResult.Rows(0)("PTN_DAYAGE")), dslabResult.Rows(0)("PTN_DAYAGE"), 0)
                hidMothAge.Value = IIf(Not IsDBNull(dslabResult.Rows(0)("PTN_MONTHAGE")), dslabResult.Rows(0)("PTN_MONTHAGE"), 0)
                hidYearAge.Value = IIf(Not IsDBNull(dslabResult.Rows(0)("PTN_YEARAGE")), dslabResult.Rows(0)("PTN_YEARAGE"), 0)
                ' The hospital name is trimmed and the "Mes " prefix is upper-cased to "MES ".
                DivHospitalClinic.InnerText = IIf(Not IsDBNull(dslabResult.Rows(0)("HospitalName")), dslabResult.Rows(0)("HospitalName").ToString.Trim.Replace("Mes ", "MES "), "")
                DivSample.InnerText = IIf(Not IsDBNull(dslabResult.Rows(0)("SMC_SLNO")), dslabResult.Rows(0)("SMC_SLNO"), 0)
                ' The elapse value is written as HTML, not as text.
                DivSampleTime.InnerHtml = IIf(Not IsDBNull(dslabResult.Rows(0)("Elapsetime")), dslabResult.Rows(0)("Elapsetime"), "")
                Dim elapsedtime As Integer = IIf(Not IsDBNull(dslabResult.Rows(0)("ActElapsetime")), dslabResult.Rows(0)("ActElapsetime"), 0)
                Dim pdnduration As Integer = IIf(Not IsDBNull(dslabResult.Rows(0)("Pdn_Duration")), dslabResult.Rows(0)("Pdn_Duration"), 0)
                ' Colouring applies only when a duration is set. For example, with duration 60:
                ' elapsed 70 turns red because 60 < 70, elapsed 30 turns yellow because 60 >= 60,
                ' and elapsed 20 stays plain because 40 < 60.
                If pdnduration > 0 Then
                    If pdnduration < elapsedtime Then
                        DivSampleTime.Style.Add("background-color", "red")
                    ElseIf elapsedtime * 2 >= pdnduration Then
                        DivSampleTime.Style.Add("background-color", "yellow")
                    End If
                End If


                DivworkListNo.InnerText = IIf(Not IsDBNull(dslabResult.Rows(0)("TSC_WORKLISTNO")), dslabResult.Rows(0)("TSC_WORKLISTNO"), "")

                ' VIP and VVIP patients get their legend and start with results marked hidden;
                ' other types start unhidden, but the stored hide flag below can still set the
                ' box.
                If dslabResult.Rows(0)("ttc_pttype") = "VI" Then
                    ChkHideresult.Checked = True
                    DivPtype.Attributes.Add("class", "vipStyle Legend ")
                    DivPtype.InnerText = "VIP"
                ElseIf dslabResult.Rows(0)("ttc_pttype") = "VV" Then
                    ChkHideresult.Checked = True
                    DivPtype.Attributes.Add("class", "vvipStyle Legend ")
                    DivPtype.InnerText = "VVIP"
                Else
                    ChkHideresult.Checked = False
                End If
                Dim DtLabtechi As DataTable
                ' The logged-in user's default technician is filled in first; a saved
                ' determination found below replaces it with the technician who did the entry.
                DtLabtechi = _LabResultBll.GetDefaultLabTechnician(Session("UserCode"))
                If DtLabtechi.Rows.Count > 0 Then
                    txtDoneBy.Value = DtLabtechi.Rows(0)("LTC_DESC")
                    HidDoneby.Value = DtLabtechi.Rows(0)("LT_CODE")
                End If

                ' The provisional box is checked only when tsc_checked is "P".
                chkproresult.Checked = IIf(Not IsDBNull(dslabResult.Rows(0)("tsc_checked")), IIf((dslabResult.Rows(0)("tsc_checked") = "P"), True, False), False)
                ' This can check the hide box but never clears it, so a VIP or VVIP mark from
                ' above stays in place.
                If Not IsDBNull(dslabResult.Rows(0)("TSC_RESULTHIDE")) Then
                    If dslabResult.Rows(0)("TSC_RESULTHIDE") = "Y" Then
                        ChkHideresult.Checked = True

                    End If
                End If
                lblProcedure.InnerText = IIf(Not IsDBNull(dslabResult.Rows(0)("Test")), dslabResult.Rows(0)("Test"), 0)
            End If
            ' Looks up a saved determination using the hidden keys set above.
            dtSample = _LabResultBll.GetBloodGrpDetermEntry(HidBmcSlno.Value.Trim, HidPD_CODE.Value.Trim, HidBmcCnt.Value.Trim, "N"c)


            If dtSample.Rows.Count > 0 Then
                ' Print is enabled here only when a saved determination exists; the hidden-result
                ' check at the end can disable it again.
                btnPrint.Disabled = False
                ' Each stored reaction flag checks its box only when it is "P"; any other value
                ' leaves the box unchecked.
                If dtSample.Rows(0)("BGC_AC") = "P" Then
                    chkAC.Checked = True
                Else
                    chkAC.Checked = False
                End If
                If dtSample.Rows(0)("BGC_ANTIH") = "P" Then
                    chkAntiH.Checked = True
                Else
                    chkAntiH.Checked = False
                End If
                If dtSample.Rows(0)("BGC_BC") = "P" Then
                    chkBC.Checked = True
                Else
                    chkBC.Checked = False
                End If
                If dtSample.Rows(0)("BGC_LECTIN") = "P" Then
                    chkLectin.Checked = True
                Else
                    chkLectin.Checked = False
                End If

                If dtSample.Rows(0)("BGC_NEGA") = "P" Then
                    chkANega.Checked = True
                Else
                    chkANega.Checked = False
                End If
                If dtSample.Rows(0)("BGC_NEGAB") = "P" Then
                    chkABNega.Checked = True
                Else
                    chkABNega.Checked = False
                End If
                If dtSample.Rows(0)("BGC_NEGB") = "P" Then
                    chkBnega.Checked = True
                Else
                    chkBnega.Checked = False

                End If
                If dtSample.Rows(0)("BGC_NEGD") = "P" Then
                    chkDNega.Checked = True
                Else
                    chkDNega.Checked = False

                End If
                If dtSample.Rows(0)("BGC_OC") = "P" Then
                    chkOC.Checked = True
                Else
                    chkOC.Checked = False

                End If
                If dtSample.Rows(0)("BGC_SC") = "P" Then
                    chkSC.Checked = True
                Else
                    chkSC.Checked = False

                End If

                txtRemarks.Value = IIf(IsDBNull(dtSample.Rows(0)("bgc_remarks")), "", dtSample.Rows(0)("bgc_remarks"))
                HidRhType.Value = IIf(IsDBNull(dtSample.Rows(0)("BGC_RHTYPE")), "", dtSample.Rows(0)("BGC_RHTYPE"))
                ' Values from the saved record replace the test code and default technician set
                ' from the header query, so the saved entry wins.
                HidPD_CODE.Value = dtSample.Rows(0)("PD_CODE")
                HidBloodGroup.Value = dtSample.Rows(0)("BG_CODE")
                HidDoneby.Value = dtSample.Rows(0)("bgc_done")
                hidPTC_SLNO.Value = dtSample.Rows(0)("PTC_SLNO")
                txtBloodGroup.Value = dtSample.Rows(0)("grpname")
                txtDoneBy.Value = dtSample.Rows(0)("LTC_DESC")
            Else
                ' No saved record: the patient serial is cleared, so the first save goes out
                ' without one.
                hidPTC_SLNO.Value = ""
            End If

            Dim cnt As Integer = 0
            ' DataTable.Select returns the matching rights rows; a count above zero means the user
            ' has that right.
            cnt = CType(Me.ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='ALLOW_LABTECH_CHANGE'").Count
            If cnt > 0 Then
                txtDoneBy.Disabled = False

            Else
                txtDoneBy.Disabled = True
            End If
            ' The provisional-result box can be changed only by users with the
            ' PROVI_RESULTMARK_INENTRY right; it keeps the value loaded above either way.
            cnt = CType(Me.ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='PROVI_RESULTMARK_INENTRY'").Count
            If cnt > 0 Then
                chkproresult.Enabled = True
            Else
                chkproresult.Enabled = False
            End If

            ' For hidden results, print is turned off for users without the right to view hidden
            ' results; it is never turned back on here.
            If ChkHideresult.Checked = True Then
                cnt = CType(Me.ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='ALLOW_TO_VIEW_HIDDEN_RESU'").Count
                If cnt = 0 Then
                    btnPrint.Disabled = True

                End If

            End If
        Catch ex As Exception
            genfn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            genfn.RunScript(Me, "ShowError('Warning','Failed to load lab result ');", True)
        End Try
    End Sub
    ''' <summary>
    ''' Packs the ten reaction checkboxes into a determination DTO as "P" for checked and "N" for
    ''' unchecked, then passes it to GetBloodGroupBasedOnValue. Failures are logged and shown as an
    ''' error.
    ''' </summary>
    Private Sub BloodGroupDetermination()
        Try
            Dim _LabResultBll As LabResultBLL
            _LabResultBll = New LabResultBLL
            Dim _bgd As New BloodGroupDeterminationDTO
            With _bgd
                If chkABNega.Checked = True Then
                    .BGC_NEGAB = "P"
                Else
                    .BGC_NEGAB = "N"
                End If
                If chkANega.Checked = True Then
                    .BGC_NEGA = "P"
                Else
                    .BGC_NEGA = "N"
                End If
                If chkBnega.Checked = True Then
                    .BGC_NEGB = "P"
                Else
                    .BGC_NEGB = "N"
                End If
                If chkDNega.Checked = True Then
                    .BGC_NEGD = "P"
                Else
                    .BGC_NEGD = "N"
                End If

                If chkAC.Checked = True Then
                    .BGC_AC = "P"
                Else
                    .BGC_AC = "N"
                End If
                If chkBC.Checked = True Then
                    .BGC_BC = "P"
                Else
                    .BGC_BC = "N"
                End If
                If chkOC.Checked = True Then
                    .BGC_OC = "P"
                Else
                    .BGC_OC = "N"
                End If
                If chkSC.Checked = True Then
                    .BGC_SC = "P"
                Else
                    .BGC_SC = "N"
                End If
                If chkLectin.Checked = True Then
                    .BGC_LECTIN = "P"
                Else
                    .BGC_LECTIN = "N"
                End If
                If chkAntiH.Checked = True Then
                    .BGC_ANTIH = "P"
                Else
                    .BGC_ANTIH = "N"
                End If
            End With

            _LabResultBll.GetBloodGroupBasedOnValue(_bgd)
        Catch ex As Exception
            Dim _genFn As New GenFunction
            _genFn.RunScript(Me, "ShowError('Error','Failed to load blood group ');", True)
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub
    ''' <summary>
    ''' Sets the reaction checkboxes to the default factors for the group code in HidBloodGroup, so
    ''' the technician starts from the expected pattern and edits only the differences.
    ''' </summary>
    Protected Sub BtnGetFactor_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnGetFactor.ServerClick
        Dim _LabResultBll As LabResultBLL
        Dim bldGroup As BloodGroupDeterminationDTO
        Dim genfn As GenFunction
        Try
            _LabResultBll = New LabResultBLL
            ' Uses the group code, not the displayed name; a blank code is passed through as it
            ' is.
            bldGroup = _LabResultBll.GetBloodGroupFactors(HidBloodGroup.Value.Trim)
            With bldGroup
                ' Every factor flag other than "P" unchecks its box, so each of the ten boxes is
                ' overwritten by the defaults.
                If .BGC_AC = "P" Then
                    chkAC.Checked = True

                Else
                    chkAC.Checked = False
                End If
                If .BGC_ANTIH = "P" Then
                    chkAntiH.Checked = True

                Else
                    chkAntiH.Checked = False
                End If
                If .BGC_BC = "P" Then
                    chkBC.Checked = True
                Else
                    chkBC.Checked = False
                End If
                If .BGC_LECTIN = "P" Then
                    chkLectin.Checked = True
                Else
                    chkLectin.Checked = False
                End If

                If .BGC_NEGA = "P" Then
                    chkANega.Checked = True
                Else
                    chkANega.Checked = False
                End If

                If .BGC_NEGAB = "P" Then
                    chkABNega.Checked = True
                Else
                    chkABNega.Checked = False
                End If
                If .BGC_NEGB = "P" Then
                    chkBnega.Checked = True
                Else
                    chkBnega.Checked = False
                End If
                If .BGC_NEGD = "P" Then
                    chkDNega.Checked = True
                Else
                    chkDNega.Checked = False
                End If
                If .BGC_OC = "P" Then
                    chkOC.Checked = True
                Else
                    chkOC.Checked = False
                End If
                If .BGC_SC = "P" Then
                    chkSC.Checked = True
                Else
                    chkSC.Checked = False
                End If


            End With
            ' Puts focus on the first reaction box, ready for editing after the defaults are
            ' applied.
            chkANega.Focus()

        Catch ex As Exception
            genfn = New GenFunction
            genfn.RunScript(Me, "ShowError('Error','Failed to load blood group factors. ');", True)
            genfn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub
    ''' <summary>
    ''' Checks that a group and a technician were picked, builds the determination DTO from the form
    ''' and saves it. It then shows the outcome from ReturnStatus: "T" saved, "C" already verified,
    ''' anything else failed.
    ''' </summary>
    Protected Sub btnTempSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTempSave.ServerClick
        Dim bldGroup As BloodGroupDeterminationDTO
        Dim genfun As GenFunction
        Dim _LabResultBll As LabResultBLL
        Try
            _LabResultBll = New LabResultBLL
            bldGroup = New BloodGroupDeterminationDTO
            genfun = New GenFunction
            ' The hidden code, not the visible text, is tested, so typed text with no chosen code
            ' is cleared and refused.
            If HidBloodGroup.Value.Trim.Length <= 0 Then
                genfun.RunScript(Me, "ShowError('Warning','Please select blood group from list.');", True)
                txtBloodGroup.Value = ""
                txtBloodGroup.Focus()
                Exit Sub
            End If
            ' The technician works the same way: the hidden code must be set, or the text is
            ' cleared and focus returns to the box.
            If HidDoneby.Value.Trim.Length <= 0 Then
                genfun.RunScript(Me, "ShowError('Warning','Please select lab technician from list.');", True)
                txtDoneBy.Value = ""
                txtDoneBy.Focus()
                Exit Sub
            End If
            ' Same "P"/"N" mapping as the other handlers, so a later load restores exactly the
            ' boxes checked here.
            With bldGroup
                If chkAC.Checked = True Then
                    .BGC_AC = "P"
                Else
                    .BGC_AC = "N"
                End If
                If chkAntiH.Checked = True Then
                    .BGC_ANTIH = "P"
                Else
                    .BGC_ANTIH = "N"
                End If
                If chkBC.Checked = True Then
                    .BGC_BC = "P"
                Else
                    .BGC_BC = "N"
                End If
                If chkLectin.Checked = True Then
                    .BGC_LECTIN = "P"
                Else
                    .BGC_LECTIN = "N"
                End If
                If chkANega.Checked = True Then
                    .BGC_NEGA = "P"
                Else
                    .BGC_NEGA = "N"
                End If
                If chkABNega.Checked = True Then
                    .BGC_NEGAB = "P"
                Else
                    .BGC_NEGAB = "N"
                End If
                If chkBnega.Checked = True Then
                    .BGC_NEGB = "P"
                Else
                    .BGC_NEGB = "N"
                End If
                If chkDNega.Checked = True Then
                    .BGC_NEGD = "P"
                Else
                    .BGC_NEGD = "N"
                End If
                If chkOC.Checked = True Then
                    .BGC_OC = "P"
                Else
                    .BGC_OC = "N"
                End If
                If chkSC.Checked = True Then
                    .BGC_SC = "P"
                Else
                    .BGC_SC = "N"
                End If

                ' All keys come from the hidden fields filled on load, so the save targets the
                ' record the page was opened for.
                .BG_CODE = HidBloodGroup.Value.Trim
                .BillNo = HidBmcSlno.Value.Trim
                .BmcCnt = HidBmcCnt.Value.Trim
                .PdCode = HidPD_CODE.Value.Trim
                .PdSubCode = HidPD_CODE.Value.Trim
                .UserCode = Session("UserCode")
                .EntryDone = HidDoneby.Value.Trim
                .Remarks = txtRemarks.Value.Trim
                .MultiHospitalCode = Session("HoCode")

                ' Only the first character of the hidden Rh type is stored.
                .BGC_RHTYPE = CChar(HidRhType.Value.Trim())
                .OuCode = Session("LbCode")
                ' Hide and provisional marks are sent as "Y"/"N" and "P"/"N", the same codes read
                ' back on load.
                If ChkHideresult.Checked = True Then
                    .HideResult = "Y"
                Else
                    .HideResult = "N"
                End If
                If chkproresult.Checked = True Then
                    .ProvisionalResult = "P"
                Else
                    .ProvisionalResult = "N"
                End If
                ' Empty on a first save; the call below returns the serial to use from then on.
                .PTC_SLNO = hidPTC_SLNO.Value.Trim()
            End With
            ' The returned DTO replaces the one sent, and its ReturnStatus, ReturnRemark and
            ' PTC_SLNO drive the messages below.
            bldGroup = _LabResultBll.SaveBloodGroupDetrmResult(bldGroup)
            If bldGroup.ReturnStatus = "T" Then
                genfun.RunScript(Me, "ShowError('Info','Data saved successfully ');", True)
                ' Keeping the returned serial means a second save from the same page updates the
                ' record created by the first.
                hidPTC_SLNO.Value = bldGroup.PTC_SLNO.Trim
                Dim ds As DataTable
                ' After saving, the whole bill's type A and B results are queried again to decide
                ' whether print may be enabled; unlike the print handler, this query is not
                ' narrowed to the sub-code and count.
                ds = _LabResultBll.GetResultVerification("", System.Web.HttpContext.Current.Session("lbCode"), " and TESTRESULT.PDC_TESTREPTYPE in ('A','B') ", System.Web.HttpContext.Current.Session("HoCode"), Request("BmcSlno"), "", False, False, False, "")
                If ds.Rows.Count > 0 Then
                    Dim cnt As Integer = 0
                    cnt = CType(Me.ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='ALLOW_TO_VIEW_HIDDEN_RESU'").Count
                    ' Print is blocked only when some row is hidden and the user lacks the right
                    ' to view hidden results; with no hidden rows it is always enabled. If no rows
                    ' come back, the print state is left as it was.
                    If ds.Select("tsc_resulthide='Y'").Count > 0 Then
                        If cnt > 0 Then
                            btnPrint.Disabled = False
                        Else
                            btnPrint.Disabled = True
                        End If
                    Else
                        btnPrint.Disabled = False
                    End If
                End If
            ElseIf bldGroup.ReturnStatus = "C" Then
                ' Backslashes are escaped before quotes so the remark fits safely inside the
                ' JavaScript string; in the other order, the backslash added for each quote would
                ' be doubled again.
                genfun.RunScript(Me, "ShowError('Warning','Cannot save the result, " & bldGroup.ReturnRemark.Replace("\", "\\").Replace("'", "\'") & " is already verified ');", True)
            Else
                genfun.RunScript(Me, "ShowError('Error','Failed to save');", True)
                Exit Sub
            End If
        Catch ex As Exception
            Dim _genFn As New GenFunction
            _genFn.RunScript(Me, "ShowError('Error','Failed to save ');", True)
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub
    ''' <summary>
    ''' Collects the entry-completed result for this test and count into a key table for the preview
    ''' page, applying the printed and hidden rules to each row.
    ''' </summary>
    Protected Sub btnPrint_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.ServerClick
        Try
            Dim dtPrint As New DataTable
            Dim _LabresultBll As New LabResultBLL
            Dim dsPrint As DataTable
            ' Narrows the bill's type A and B results to the current test sub-code and bill count;
            ' both values have their quotes doubled before being placed in the literal.
            dsPrint = _LabresultBll.GetResultVerification("", System.Web.HttpContext.Current.Session("lbCode"), " and TESTRESULT.PDC_TESTREPTYPE in ('A','B') and TESTRESULT.TSC_PDCODESUB='" & HidPD_CODE.Value.Trim.Replace("'", "''") & "'  and testresult.BMC_CNT='" & Replace(Request("bmcCnt"), "'", "''") & "' ", System.Web.HttpContext.Current.Session("HoCode"), Request("BmcSlno"), "", False, False, False, "")
            If dsPrint.Rows.Count > 0 Then
                Dim cnt As Integer = 0
                ' Read from the ViewState rights table saved on first load.
                cnt = CType(Me.ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='ALLOW_TO_VIEW_HIDDEN_RESU'").Count
                Dim row As DataRow
                dtPrint.Columns.Add("BmcSlno")
                dtPrint.Columns.Add("BmcCnt")
                dtPrint.Columns.Add("BmNo")
                dtPrint.Columns.Add("PdCode")
                dtPrint.Columns.Add("PdSubCode")
                dtPrint.Columns.Add("REPTYPE")
                dtPrint.Columns.Add("PGCODE")
                dtPrint.Columns.Add("SMC_SLNO")
                ' A new row is made for each result but added only when it passes the checks;
                ' skipped rows are simply dropped.
                For Each dr As DataRow In dsPrint.Rows
                    row = dtPrint.NewRow
                    ' Results marked "B" are never printed; hidden results ("Y") are added only
                    ' when the user holds the right to view hidden results.
                    If Not dr("tsc_printed") = "B" Then
                        If dr("tsc_resulthide") = "Y" Then
                            If cnt > 0 Then
                                row("BmcSlno") = dr("BMC_SLNO")
                                row("BmcCnt") = dr("BMC_CNT")
                                row("BmNo") = dr("bm_no")
                                row("PdCode") = dr("PD_CODE")
                                row("PdSubCode") = dr("TSC_PDCODESUB")
                                row("REPTYPE") = dr("PDC_REPTYPE")
                                row("PGCODE") = dr("pg_code")
                                row("SMC_SLNO") = dr("SMC_SLNO")
                                dtPrint.Rows.Add(row)
                            End If
                        Else
                            row("BmcSlno") = dr("BMC_SLNO")
                            row("BmcCnt") = dr("BMC_CNT")
                            row("BmNo") = dr("bm_no")
                            row("PdCode") = dr("PD_CODE")
                            row("PdSubCode") = dr("TSC_PDCODESUB")
                            row("REPTYPE") = dr("PDC_REPTYPE")
                            row("PGCODE") = dr("pg_code")
                            row("SMC_SLNO") = dr("SMC_SLNO")
                            dtPrint.Rows.Add(row)
                        End If
                    End If
                Next
            Else
                ' No matching results means nothing has been entered yet, so the handler stops
                ' before touching the session.
                _genFn.RunScript(Me, "ShowError('Warning','Entry completed results not found.');", True)
                Exit Sub
            End If

            Dim path As String = "ResultPrintPreview.aspx?Page=ResultPrint"
            ' The table is stored even when empty; the preview opens only if at least one row was
            ' allowed.
            Session("PrintData") = dtPrint
            If dtPrint.Rows.Count > 0 Then
                _genFn.RunScript(Me, "PrintPreview('" & path & "');", True)
            Else
                ' Rows existed but all were hidden or marked "B" for this user, so this message
                ' names permission instead of missing data.
                _genFn.RunScript(Me, "ShowError('Warning','Sorry you have no permission to view hidden or blocked results ');", True)
                Exit Sub
            End If
        Catch ex As Exception
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Error','Failed to print');", True)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the same key table from the bill's earlier results and opens the preview in
    ''' result-preview mode.
    ''' </summary>
    Protected Sub btnViewpreResult_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnViewpreResult.ServerClick
        Dim _genfun As New GenFunction
        Try
            Dim bmSlno As String = Request("BmcSlno")
            Dim _menu As New MenuBLL

            Dim dt As DataTable
            ' Rights are fetched again here instead of from ViewState, so this handler sees the
            ' user's current rights.
            dt = _menu.GetUserMenuData(System.Web.HttpContext.Current.Session("HoCode"), System.Web.HttpContext.Current.Session("UserCode"), System.Web.HttpContext.Current.Session("UserName"), "LR", "S", "")
            Dim cnt As Integer = 0
            cnt = dt.Select("CMENU_UNIQUEID='ALLOW_TO_VIEW_HIDDEN_RESU'").Count
            Dim dtPrint As New DataTable

            dtPrint.Columns.Add("BmcSlno")
            dtPrint.Columns.Add("BmcCnt")
            dtPrint.Columns.Add("BmNo")
            dtPrint.Columns.Add("PdCode")
            dtPrint.Columns.Add("PdSubCode")
            dtPrint.Columns.Add("REPTYPE")
            dtPrint.Columns.Add("PGCODE")
            dtPrint.Columns.Add("SMC_SLNO")
            Dim dtprevResult As DataTable
            Dim _LabResultBll As New LabResultBLL
            ' Earlier results for the whole bill, taken from the request's BmcSlno rather than the
            ' hidden field.
            dtprevResult = _LabResultBll.GetSelectedResultForTempPrint(bmSlno)
            Dim row As DataRow
            ' Rows are read late-bound with the "!" lookup, so a missing column fails only at run
            ' time and ends in the catch below.
            For Each dr As Object In dtprevResult.Rows
                row = dtPrint.NewRow
                If Not dr!tsc_printed = "B" Then
                    ' The hidden test uses the tsc_resulthideParam column, and REPTYPE is taken
                    ' from PDC_TESTREPTYPE here, while the print handler uses tsc_resulthide and
                    ' PDC_REPTYPE.
                    If dr!tsc_resulthideParam = "Y" Then
                        If cnt > 0 Then
                            row("BmcSlno") = dr!BMC_SLNO
                            row("BmcCnt") = dr!BMC_CNT
                            row("BmNo") = dr!BM_NO
                            row("PdCode") = dr!pd_code
                            row("PdSubCode") = dr!TSC_PDCODESUB
                            row("REPTYPE") = dr!PDC_TESTREPTYPE
                            row("PGCODE") = dr!PG_CODE
                            row("SMC_SLNO") = dr!SMC_SLNO
                            dtPrint.Rows.Add(row)
                        End If
                    Else
                        row("BmcSlno") = dr!BMC_SLNO
                        row("BmcCnt") = dr!BMC_CNT
                        row("BmNo") = dr!BM_NO
                        row("PdCode") = dr!pd_code
                        row("PdSubCode") = dr!TSC_PDCODESUB
                        row("REPTYPE") = dr!PDC_TESTREPTYPE
                        row("PGCODE") = dr!PG_CODE
                        row("SMC_SLNO") = dr!SMC_SLNO
                        dtPrint.Rows.Add(row)
                    End If
                End If
            Next
            If dtPrint.Rows.Count > 0 Then
                Dim path As String = ""
                Dim Mode As String = ""
                Mode = "P"
                path = "ResultPrintPreview.aspx?Page=ResultPreview"
                ' The preview URL carries PrintStat=N and Mode=P, for example
                ' "ResultPrintPreview.aspx?Page=ResultPreview&PrintStat=N&Mode=P".
                path = path & "&PrintStat=N" & "&Mode=" & Mode
                ' The table is placed in the session only when it has rows, so an empty result
                ' leaves any earlier PrintData as it was.
                Session("PrintData") = dtPrint
                _genfun.RunScript(Me, "PrintPreview('" & path & "');", False)
            Else
                _genfun.RunScript(Me, "ShowError('Warning','No result found');", False)
                Exit Sub
            End If
        Catch ex As Exception
            _genfun.RunScript(Me, "ShowError('Error','Failed to load previous result ');", False)
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub
End Class
