' Stand-in for the sign-in page of the larger program, which this project does not hold.
' It shows a form for the user code, store counter and head-office code, puts them in the
' session and goes to the GRN payment marking page. No password, no other logic.
Imports System.Web
Imports System.Web.SessionState

Public Class Login
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return False
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        If context.Request.HttpMethod = "POST" Then
            context.Session("UserCode") = context.Request.Form("UserCode")
            context.Session("StoreCounter") = context.Request.Form("StoreCounter")
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Response.Redirect("~/PharmacyStore/GRNPaymentMarking.aspx")
        Else
            context.Response.Write("<html><body><form method=""post"">User code <input name=""UserCode"" /> Store counter <input name=""StoreCounter"" />" &
                                   " Head-office code <input name=""HoCode"" /> <input type=""submit"" value=""Sign in"" /></form></body></html>")
        End If
    End Sub
End Class
