Imports Cylaza.Mediware.CAS.Domain
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Test results of the lab and the blood group determinations entered for them.</summary>
    Public Class LabResultBLL
        ''' <summary>
        ''' Shared FROM clause that joins each test result to its bill on both serial and visit
        ''' count, and to its procedure by the sub-procedure code. Because these are inner joins, a
        ''' result whose bill or procedure row is absent is dropped. The clause begins and ends with
        ''' a space, so it can sit between a select list and a WHERE.
        ''' </summary>
        Private Const ResultRows As String = " FROM testresult JOIN bill ON bill.bmc_slno = testresult.bmc_slno AND bill.bmc_cnt = testresult.bmc_cnt JOIN procedure ON procedure.pd_code = testresult.tsc_pdcodesub "

        ''' <summary>
        ''' Reads the two flags of the lab given by hospital and lab code. With no matching row,
        ''' both flags keep the Char default ChrW(0), which equals neither "Y" nor "N". CChar keeps
        ''' only the first character of a stored value.
        ''' </summary>
        Public Function GetLabParameter(hoCode As String, lbCode As String) As LABParameterSettingDTO
            Dim param As New LABParameterSettingDTO
            Dim dt As DataTable = Db.Fill("SELECT lbc_worklistreq, lbc_screquired FROM lab WHERE ho_code = @p0 AND lb_code = @p1", hoCode, lbCode)
            If dt.Rows.Count > 0 Then
                param.WorkListRequired = CChar(dt.Rows(0)("lbc_worklistreq"))
                param.SCRequired = CChar(dt.Rows(0)("lbc_screquired"))
            End If
            Return param
        End Function

        ''' <summary>
        ''' The test result rows of the bill's visit and procedure with the patient, bill, doctor, sample
        ''' and test details; condition is appended to the WHERE clause as given.
        ''' </summary>
        Public Function GetNormalValueResult(bmcSlno As String, resultType As String, outletCode As String, hoCode As String, pdCode As String, bmcCnt As String, pgCode As String, condition As String) As DataTable
            ' The lateral subquery works out, once per row, the minutes since the sample time,
            ' rounded to a whole number by the integer cast. elapsetime splits that number by
            ' integer division and remainder, so 135 minutes gives "2 Hrs 15 Mins". The doctor
            ' LEFT JOIN keeps rows of a bill that has no doctor. Values bind to @p0 to @p3 in the
            ' order serial, visit, procedure, hospital.
            Return Db.Fill("SELECT testresult.tsc_pdcodesub, bill.bm_no, patient.sac_alias, patient.ptc_name, patient.ptn_yearage, patient.ptn_monthage, patient.ptn_dayage," &
                " doctor.doc_name, patient.pt_no, patient.ptc_sex, bill.bmc_ipop, hospital.hospitalname, testresult.smc_slno, elapsed.minutes AS actelapsetime," &
                " (elapsed.minutes / 60) || ' Hrs ' || (elapsed.minutes % 60) || ' Mins' AS elapsetime, procedure.pdn_duration, testresult.tsc_worklistno," &
                " patient.ttc_pttype, testresult.tsc_checked, testresult.tsc_resulthide, procedure.pdc_desc AS test" & ResultRows &
                " JOIN patient ON patient.pt_no = bill.pt_no JOIN hospital ON hospital.ho_code = bill.ho_code LEFT JOIN doctor ON doctor.doc_code = bill.doc_code" &
                " CROSS JOIN LATERAL (SELECT (extract(epoch FROM now() - testresult.tsd_sampletime) / 60)::integer AS minutes) elapsed" &
                " WHERE testresult.bmc_slno = @p0 AND testresult.bmc_cnt = @p1 AND testresult.pd_code = @p2 AND bill.ho_code = @p3 " & condition,
                bmcSlno, bmcCnt, pdCode, hoCode)
        End Function

        ''' <summary>
        ''' Returns every technician row tied to the user code, or an empty table when there is
        ''' none.
        ''' </summary>
        Public Function GetDefaultLabTechnician(userCode As String) As DataTable
            Return Db.Fill("SELECT lt_code, ltc_desc FROM labtechnician WHERE us_code = @p0", userCode)
        End Function

        ''' <summary>The saved determination of the bill's visit and test, with its group's and technician's names.</summary>
        Public Function GetBloodGrpDetermEntry(bmcSlno As String, pdCode As String, bmcCnt As String, flag As Char) As DataTable
            ' The inner joins drop an entry whose group or technician code has no row, so bgc_done
            ' must hold a technician code for the entry to reload. Sorting by ptc_slno descending
            ' puts the highest serial first.
            Return Db.Fill("SELECT d.*, g.bgc_name AS grpname, t.ltc_desc FROM bloodgroupdeterm d JOIN bloodgroup g ON g.bg_code = d.bg_code" &
                " JOIN labtechnician t ON t.lt_code = d.bgc_done WHERE d.bmc_slno = @p0 AND d.pd_code = @p1 AND d.bmc_cnt = @p2 ORDER BY d.ptc_slno DESC",
                bmcSlno, pdCode, bmcCnt)
        End Function

        ''' <summary>The reaction pattern stored for the blood group; no reactions for an unknown code.</summary>
        Public Function GetBloodGroupFactors(bgCode As String) As BloodGroupDeterminationDTO
            ' When no row matches, all ten reactions stay Nothing.
            Dim factors As New BloodGroupDeterminationDTO
            Dim dt As DataTable = Db.Fill("SELECT * FROM bloodgroup WHERE bg_code = @p0", bgCode)
            If dt.Rows.Count > 0 Then
                Dim row As DataRow = dt.Rows(0)
                factors.BGC_NEGA = row("bgc_nega")
                factors.BGC_NEGB = row("bgc_negb")
                factors.BGC_NEGAB = row("bgc_negab")
                factors.BGC_NEGD = row("bgc_negd")
                factors.BGC_AC = row("bgc_ac")
                factors.BGC_BC = row("bgc_bc")
                factors.BGC_OC = row("bgc_oc")
                factors.BGC_SC = row("bgc_sc")
                factors.BGC_LECTIN = row("bgc_lectin")
                factors.BGC_ANTIH = row("bgc_antih")
            End If
            Return factors
        End Function

        Private Shared Function Reactions(dto As BloodGroupDeterminationDTO) As Object()
            Return {dto.BGC_NEGA, dto.BGC_NEGB, dto.BGC_NEGAB, dto.BGC_NEGD, dto.BGC_AC, dto.BGC_BC, dto.BGC_OC, dto.BGC_SC, dto.BGC_LECTIN, dto.BGC_ANTIH}
        End Function

        ''' <summary>The blood groups whose stored pattern matches the ten reactions.</summary>
        Public Function GetBloodGroupBasedOnValue(dto As BloodGroupDeterminationDTO) As DataTable
            ' Returns an empty table when no pattern matches, and several rows when groups share a
            ' pattern. A reaction left Nothing is sent as NULL, and an equality test with NULL is
            ' never true, so then nothing matches.
            Return Db.Fill("SELECT * FROM bloodgroup WHERE bgc_nega = @p0 AND bgc_negb = @p1 AND bgc_negab = @p2 AND bgc_negd = @p3 AND bgc_ac = @p4" &
                " AND bgc_bc = @p5 AND bgc_oc = @p6 AND bgc_sc = @p7 AND bgc_lectin = @p8 AND bgc_antih = @p9", Reactions(dto))
        End Function

        ''' <summary>
        ''' Saves the determination (new when PTC_SLNO is empty) and writes the hide and provisional flags
        ''' to its test result, marking that entry done. ReturnStatus: "T" saved, "C" the test result is
        ''' already verified (ReturnRemark = its name, nothing saved), "F" no such test result.
        ''' </summary>
        Public Function SaveBloodGroupDetrmResult(dto As BloodGroupDeterminationDTO) As BloodGroupDeterminationDTO
            ' Leaving by an early return or an exception disposes the transaction uncommitted, so
            ' nothing is written. FOR UPDATE OF testresult locks the result row until the end, so
            ' a concurrent save of the same result waits and then reads the committed checked
            ' flag.
            Using con As NpgsqlConnection = Db.Open(), tx As NpgsqlTransaction = con.BeginTransaction()
                ' The lookup and the final testresult update both find the result by sub-procedure
                ' code, while the determination itself stores PdCode.
                Dim key As Object() = {dto.BillNo, dto.BmcCnt, dto.PdSubCode}
                Dim result As New DataTable
                Using adapter As New NpgsqlDataAdapter(Db.Command(con, "SELECT testresult.tsc_checked, procedure.pdc_desc" & ResultRows &
                        "WHERE testresult.bmc_slno = @p0 AND testresult.bmc_cnt = @p1 AND testresult.tsc_pdcodesub = @p2 FOR UPDATE OF testresult", key))
                    adapter.Fill(result)
                End Using
                ' Status "F" means there is no result row, or its bill or procedure row is
                ' missing.
                If result.Rows.Count = 0 Then
                    dto.ReturnStatus = "F"
                    Return dto
                End If
                ' Only "Y" blocks the save. Another value, such as a provisional "P" written
                ' below, still lets the entry be saved again.
                If result.Rows(0)("tsc_checked") = "Y" Then
                    dto.ReturnStatus = "C"
                    dto.ReturnRemark = result.Rows(0)("pdc_desc")
                    Return dto
                End If
                ' Parameter layout for both statements: @p0 to @p9 are the reactions, then @p10
                ' bill, @p11 visit, @p12 procedure, @p13 group, @p14 Rh type, @p15 remarks, @p16
                ' EntryDone into bgc_done, @p17 hospital, @p18 lab and @p19 user. An Rh type still
                ' at ChrW(0) is sent as NULL.
                Dim values As New List(Of Object)(Reactions(dto))
                values.AddRange({dto.BillNo, dto.BmcCnt, dto.PdCode, dto.BG_CODE, If(dto.BGC_RHTYPE = ChrW(0), Nothing, CStr(dto.BGC_RHTYPE)),
                                 dto.Remarks, dto.EntryDone, dto.MultiHospitalCode, dto.OuCode, dto.UserCode})
                Dim sql As String
                ' An empty serial means a new entry; the database supplies ptc_slno and RETURNING
                ' hands it back.
                If String.IsNullOrEmpty(dto.PTC_SLNO) Then
                    sql = "INSERT INTO bloodgroupdeterm (bgc_nega, bgc_negb, bgc_negab, bgc_negd, bgc_ac, bgc_bc, bgc_oc, bgc_sc, bgc_lectin, bgc_antih," &
                        " bmc_slno, bmc_cnt, pd_code, bg_code, bgc_rhtype, bgc_remarks, bgc_done, ho_code, lb_code, us_code)" &
                        " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19) RETURNING ptc_slno"
                Else
                    ' The serial becomes @p20 and is cast to integer because the DTO holds it as
                    ' text. The update does not reference @p10 to @p12, so the bill, visit and
                    ' procedure stay as stored, and it stamps bgd_saved.
                    values.Add(dto.PTC_SLNO)
                    sql = "UPDATE bloodgroupdeterm SET bgc_nega = @p0, bgc_negb = @p1, bgc_negab = @p2, bgc_negd = @p3, bgc_ac = @p4, bgc_bc = @p5, bgc_oc = @p6," &
                        " bgc_sc = @p7, bgc_lectin = @p8, bgc_antih = @p9, bg_code = @p13, bgc_rhtype = @p14, bgc_remarks = @p15, bgc_done = @p16, ho_code = @p17," &
                        " lb_code = @p18, us_code = @p19, bgd_saved = now() WHERE ptc_slno = @p20::integer RETURNING ptc_slno"
                End If
                ' Keeping the returned serial in the DTO sends any later save of it down the
                ' update branch.
                dto.PTC_SLNO = Db.Command(con, sql, values.ToArray()).ExecuteScalar().ToString()
                ' Parameter numbering restarts at @p0 here. ProvisionalResult is written into
                ' tsc_checked, the column tested above, so a "Y" here makes later saves return
                ' "C". Setting tsc_entrydone to "Y" lets the two entry-completed queries below see
                ' this result.
                Db.Command(con, "UPDATE testresult SET tsc_resulthide = @p3, tsc_checked = @p4, tsc_entrydone = 'Y'" &
                    " WHERE bmc_slno = @p0 AND bmc_cnt = @p1 AND tsc_pdcodesub = @p2", {dto.BillNo, dto.BmcCnt, dto.PdSubCode, dto.HideResult, dto.ProvisionalResult}).ExecuteNonQuery()
                ' The commit comes after both writes, so the determination and the result flags
                ' are saved together or not at all.
                tx.Commit()
                dto.ReturnStatus = "T"
            End Using
            Return dto
        End Function

        ''' <summary>The entry-completed test results of the bill in the lab; condition is appended as given.</summary>
        Public Function GetResultVerification(verifyType As String, lbCode As String, condition As String, hoCode As String, bmcSlno As String, pdCode As String, verified As Boolean, printed As Boolean, dispatched As Boolean, userCode As String) As DataTable
            ' Values bind in the order lab, hospital, bill. condition sits before ORDER BY, so it
            ' must be empty or a fragment starting with AND.
            Return Db.Fill("SELECT testresult.tsc_resulthide, testresult.tsc_printed, testresult.bmc_slno, testresult.bmc_cnt, bill.bm_no, testresult.pd_code," &
                " testresult.tsc_pdcodesub, testresult.pdc_testreptype AS pdc_reptype, procedure.pg_code, testresult.smc_slno" & ResultRows &
                "WHERE testresult.lb_code = @p0 AND bill.ho_code = @p1 AND testresult.bmc_slno = @p2 AND testresult.tsc_entrydone = 'Y' " & condition &
                " ORDER BY testresult.bmc_cnt, testresult.tsc_pdcodesub", lbCode, hoCode, bmcSlno)
        End Function

        ''' <summary>The entry-completed test results of the whole bill, every visit and procedure.</summary>
        Public Function GetSelectedResultForTempPrint(bmcSlno As String) As DataTable
            ' There is no lab or hospital filter, so this covers every visit of the bill. The hide
            ' flag comes back as tsc_resulthideparam.
            Return Db.Fill("SELECT testresult.tsc_printed, testresult.tsc_resulthide AS tsc_resulthideparam, testresult.bmc_slno, testresult.bmc_cnt, bill.bm_no," &
                " testresult.pd_code, testresult.tsc_pdcodesub, testresult.pdc_testreptype, procedure.pg_code, testresult.smc_slno" & ResultRows &
                "WHERE testresult.bmc_slno = @p0 AND testresult.tsc_entrydone = 'Y' ORDER BY testresult.bmc_cnt, testresult.tsc_pdcodesub", bmcSlno)
        End Function
    End Class
End Namespace
