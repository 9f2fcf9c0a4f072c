Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Created by the page's fill methods; this page calls none of its members.
    ''' </summary>
    Public Class LabResultBLL
    End Class
End Namespace
