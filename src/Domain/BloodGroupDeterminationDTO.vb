Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' One blood group determination: the ten reactions ("P" or "N"), the group, who did it, the
    ''' test result flags, and the outcome of a save (ReturnStatus, ReturnRemark).
    ''' </summary>
    Public Class BloodGroupDeterminationDTO
        Public Property BGC_AC As String
        Public Property BGC_ANTIH As String
        Public Property BGC_BC As String
        Public Property BGC_LECTIN As String
        Public Property BGC_NEGA As String
        Public Property BGC_NEGAB As String
        Public Property BGC_NEGB As String
        Public Property BGC_NEGD As String
        Public Property BGC_OC As String
        Public Property BGC_SC As String
        Public Property BG_CODE As String
        Public Property BGC_RHTYPE As Char
        Public Property BillNo As String
        Public Property BmcCnt As String
        Public Property PdCode As String
        Public Property PdSubCode As String
        Public Property UserCode As String
        Public Property EntryDone As String
        Public Property Remarks As String
        Public Property MultiHospitalCode As String
        Public Property OuCode As String
        Public Property HideResult As String
        Public Property ProvisionalResult As String
        Public Property PTC_SLNO As String
        Public Property ReturnStatus As String
        Public Property ReturnRemark As String
    End Class
End Namespace
