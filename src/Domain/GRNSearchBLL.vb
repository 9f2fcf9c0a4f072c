Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
    Public Class GRNSearchBLL

        ''' <summary>
        ''' The store's GRNs not fully paid (N or P), dated fromDate to toDate inclusive; grnNo and
        ''' supplierCode filter only where they are not blank.
        ''' </summary>
        Public Function GRNPaymentList(ByVal fromDate As Date, ByVal toDate As Date, ByVal grnNo As String, ByVal supplierCode As String, ByVal storeCounter As String) As DataTable
            Return GrnList("", New String() {"N", "P"}, fromDate, toDate, grnNo, supplierCode, storeCounter)
        End Function

        ''' <summary>
        ''' The same filters over GRNs marked fully (F) or partly (P) paid, with the marking user and the store.
        ''' </summary>
        Public Function GRNPaidList(ByVal fromDate As Date, ByVal toDate As Date, ByVal grnNo As String, ByVal supplierCode As String, ByVal storeCounter As String) As DataTable
            Return GrnList(", g.PUC_PAIDMARKDATE, u.USC_NAME, t.stname, CASE g.PUC_PAIDSTATUS WHEN 'F' THEN 'Fully Paid' ELSE 'Partially Paid' END AS PAIDSTATUS",
                           New String() {"F", "P"}, fromDate, toDate, grnNo, supplierCode, storeCounter)
        End Function

        Private Function GrnList(ByVal extraColumns As String, ByVal statuses() As String, ByVal fromDate As Date, ByVal toDate As Date, ByVal grnNo As String, ByVal supplierCode As String, ByVal storeCounter As String) As DataTable
            Return GetTable("SELECT g.PU_NO, g.PUD_DATE, g.PUC_BILLNO, g.PUD_BILLDATE, s.SUC_NAME, g.PUN_AMOUNT, g.PUC_SLNO, g.PUC_PAIDSTATUS, g.PUC_PAIDREMARKS" & extraColumns &
                            " FROM grn g JOIN supplier s ON s.SU_CODE = g.SU_CODE JOIN store t ON t.st_code = g.st_code LEFT JOIN users u ON u.us_code = g.PUC_PAIDMARKUSER" &
                            " WHERE g.st_code = @p0 AND g.PUC_PAIDSTATUS = ANY(@p1) AND g.PUD_DATE BETWEEN @p2 AND @p3" &
                            " AND (@p4 = '' OR g.PU_NO = @p4) AND (@p5 = '' OR g.SU_CODE = @p5) ORDER BY g.PUD_DATE, g.PU_NO",
                            storeCounter, statuses, fromDate, toDate, grnNo, supplierCode)
        End Function

        ''' <summary>
        ''' Marks each item's GRN in one transaction. True when committed; False, logged and rolled back, on failure.
        ''' </summary>
        Public Function SaveGrnPayment(ByVal objPayment As GRNPaymentDto) As Object
            Using conn As NpgsqlConnection = OpenConnection()
                Dim trans As NpgsqlTransaction = conn.BeginTransaction()
                Try
                    For Each item As GRNPaymentDetailsDto In objPayment.itemlist
                        NewCommand(conn, "UPDATE grn SET PUC_PAIDSTATUS = @p0, PUC_PAIDREMARKS = @p1, PUC_PAIDMARKUSER = @p2, PUC_PAIDMARKDATE = now() WHERE PUC_SLNO = @p3",
                                   item.PaidStatus, item.Remarks, item.Paidmarkuser, item.PucSlno).ExecuteNonQuery()
                    Next
                    trans.Commit()
                    Return True
                Catch ex As Exception
                    trans.Rollback()
                    Call New GenFunction().AddToLogFile("Method : SaveGrnPayment , Exception: " + ex.Message, ex, "", "")
                    Return False
                End Try
            End Using
        End Function
    End Class
End Namespace
