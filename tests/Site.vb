Imports System.Collections.Generic
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql

''' <summary>
''' A browser on the running site (./run.sh test starts it), signed in to a store of its own whose
''' rows each test inserts: the store, its supplier "APEX PHARMA" and a user, all coded Code.
''' </summary>
Public Class Site
    Public Const PageUrl As String = "http://127.0.0.1:8080/PharmacyStore/GRNPaymentMarking.aspx"
    Private Const Database As String = "Host=127.0.0.1;Database=grnpayment;Username=grnpayment;Password=grnpayment"

    Public ReadOnly Code As String = Guid.NewGuid().ToString("N").Substring(0, 12)
    Public ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False})
    Public Html As String

    Public Sub New(Optional ByVal backDays As Integer = 7)
        ' Mono renders the focus script only for a browser that it knows.
        Client.DefaultRequestHeaders.UserAgent.ParseAdd("Mozilla/5.0 (X11; Linux x86_64) Chrome/120.0 Safari/537.36")
        Execute("INSERT INTO store VALUES (@p0, 'Store ' || @p0, 'HO', @p1); INSERT INTO supplier VALUES (@p0, 'APEX PHARMA', @p0);" &
                " INSERT INTO users VALUES (@p0, 'User ' || @p0)", Code, backDays)
    End Sub

    Public Shared Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using conn As New NpgsqlConnection(Database)
            conn.Open()
            Dim cmd As New NpgsqlCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Inserts a GRN of this store and its supplier dated daysAgo; returns its PUC_SLNO.</summary>
    Public Function AddGrn(ByVal puNo As String, ByVal daysAgo As Integer, Optional ByVal status As String = "N") As Integer
        Return Execute("INSERT INTO grn (pu_no, pud_date, puc_billno, pud_billdate, su_code, st_code, pun_amount, puc_paidstatus)" &
                       " VALUES (@p0, current_date - @p1, 'B' || @p0, current_date - @p1, @p2, @p2, 100, @p3) RETURNING puc_slno",
                       puNo, daysAgo, Code, status)
    End Function

    Public Sub SignIn()
        Send(New HttpRequestMessage(HttpMethod.Post, "http://127.0.0.1:8080/Login.aspx") With {
             .Content = New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"UserCode", Code}, {"StoreCounter", Code}, {"HoCode", "HO"}})})
    End Sub

    Public Function Open() As HttpResponseMessage
        Return Send(New HttpRequestMessage(HttpMethod.Get, PageUrl))
    End Function

    ''' <summary>Posts the form back as a browser does: its hidden and text fields, then the given ones, for the target.</summary>
    Public Sub PostBack(ByVal target As String, Optional ByVal fields As Dictionary(Of String, String) = Nothing)
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input ([^>]*)/>")
            Dim name = Regex.Match(input.Value, " name=""([^""]*)""").Groups(1).Value
            If Regex.IsMatch(input.Value, "type=""(hidden|text)""") Then form(name) = WebUtility.HtmlDecode(Regex.Match(input.Value, " value=""([^""]*)""").Groups(1).Value)
        Next
        For Each area As Match In Regex.Matches(Html, "<textarea name=""([^""]*)""[^>]*>([^<]*)</textarea>")
            form(area.Groups(1).Value) = WebUtility.HtmlDecode(area.Groups(2).Value)
        Next
        form("__EVENTTARGET") = target
        If fields IsNot Nothing Then
            For Each field In fields
                form(field.Key) = field.Value
            Next
        End If
        Send(New HttpRequestMessage(HttpMethod.Post, PageUrl) With {.Content = New FormUrlEncodedContent(form)})
    End Sub

    ''' <summary>The name prefix of the unpaid list's row that holds the GRN with this PUC_SLNO.</summary>
    Public Function Row(ByVal slno As Integer) As String
        Return Regex.Match(Html, "name=""(rptGRNWiseSearch\$ctl\d+)\$Puc_Slno""[^>]*value=""" & slno & """").Groups(1).Value
    End Function

    ''' <summary>True when a list shows a row whose cell holds just this GRN number.</summary>
    Public Function Lists(ByVal puNo As String) As Boolean
        Return Regex.IsMatch(Html, "<td style=""width: \d+%;"">\s*" & puNo & "\s*</td>")
    End Function

    Private Function Send(ByVal request As HttpRequestMessage) As HttpResponseMessage
        Dim response = Client.SendAsync(request).Result
        Html = response.Content.ReadAsStringAsync().Result
        Return response
    End Function
End Class
