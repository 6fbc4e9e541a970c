Namespace Cylaza.Mediware.CAS.Core
    Public Class BillingBLL
        ''' <summary>
        ''' MH_CODE and MHC_DESC of every hospital for the selection panel, HoCode's first.
        ''' </summary>
        Public Function GetHospital(ByVal HoCode As String) As DataTable
            Return GetDataTable("SELECT mh_code AS ""MH_CODE"", mhc_desc AS ""MHC_DESC"" FROM multi_hospital ORDER BY mh_code = @p0 DESC, mhc_desc", HoCode)
        End Function

        ''' <summary>
        ''' The outlet's settings row: BCC_SEP_CASHCOLLECTION, which may be NULL.
        ''' </summary>
        Public Function GetBillSettingsDetails(ByVal OutletCode As String) As DataTable
            Return GetDataTable("SELECT bcc_sep_cashcollection AS ""BCC_SEP_CASHCOLLECTION"" FROM bl_bill_settings WHERE bcc_outlet_code = @p0", OutletCode)
        End Function

        ''' <summary>
        ''' The outlets of the hospital HoCode with their counters, one row per counter:
        ''' OLT_CODE, OLT_NAME, CNT_CODE and CNT_NAME, by outlet.
        ''' </summary>
        Public Function GetOutletCounters(ByVal HoCode As String) As DataTable
            Return GetDataTable("SELECT o.olt_code AS ""OLT_CODE"", o.olt_name AS ""OLT_NAME"", c.cnt_code AS ""CNT_CODE"", c.cnt_name AS ""CNT_NAME"" " &
                                "FROM bl_outlet o JOIN bl_counter c ON c.cnt_olt_code = o.olt_code WHERE o.olt_mh_code = @p0 ORDER BY o.olt_name, o.olt_code, c.cnt_name", HoCode)
        End Function
    End Class
End Namespace
