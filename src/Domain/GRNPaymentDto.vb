Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' One save: each item in itemlist updates the grn row with its PucSlno.
    ''' </summary>
    Public Class GRNPaymentDto
        Public Property itemlist As List(Of GRNPaymentDetailsDto)
    End Class

    ''' <summary>
    ''' PaidStatus is written as PUC_PAIDSTATUS, such as "F" or "P".
    ''' </summary>
    Public Class GRNPaymentDetailsDto
        Public Property PucSlno As Integer
        Public Property Remarks As String
        Public Property PaidStatus As String
        Public Property Paidmarkuser As String
    End Class
End Namespace
