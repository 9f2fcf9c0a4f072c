Namespace Cylaza.Mediware.CAS.Domain
    Public Class PharmacyStoreBLL

        ''' <summary>
        ''' The store's pending-request back-days; no row when the store has no setting.
        ''' </summary>
        Public Function Getpendingreqbackday(ByVal strStoreCounter As String, ByVal strHoCode As String) As DataTable
            Return GetTable("SELECT psn_pendreqbackdays FROM store WHERE st_code = @p0 AND st_hocode = @p1 AND psn_pendreqbackdays IS NOT NULL",
                            strStoreCounter, strHoCode)
        End Function

        ''' <summary>
        ''' The store's suppliers whose name contains the filter, case-insensitive, by name.
        ''' </summary>
        Public Function GetSupplier(ByVal strStoreCounter As String, ByVal strFilter As String, ByVal strType As String) As DataTable
            Return GetTable("SELECT SUC_NAME, SU_CODE FROM supplier WHERE su_store = @p0 AND strpos(lower(SUC_NAME), lower(@p1)) > 0 ORDER BY SUC_NAME",
                            strStoreCounter, strFilter)
        End Function
    End Class
End Namespace
