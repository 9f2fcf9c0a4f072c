Imports System.Collections.Generic
Imports System.Net
Imports Xunit

Public Class PaymentMarkingTests

    <Fact>
    Public Sub OpenListsTheStoresUnpaidGrnsWithinItsBackDays()
        ' Site(7) sets the store's back-days to 7. The default list should then run from seven
        ' days ago to today, both ends included.
        Dim site As New Site(7)
        Dim other As New Site(7)
        ' 000201, at 7 days, is on the bound and listed. 000204, at 8, falls outside. 000202 (P)
        ' shows because the unpaid list takes N and P. 000203 (F) does not show, and 000205
        ' belongs to another store.
        site.AddGrn("000201", 7)
        site.AddGrn("000202", 0, "P")
        site.AddGrn("000203", 1, "F")
        site.AddGrn("000204", 8)
        other.AddGrn("000205", 1)

        ' The session has no user code yet, so the page redirects. Auto-redirect is off, so the
        ' 302 itself is seen.
        Assert.Equal(HttpStatusCode.Found, site.Open().StatusCode)
        Assert.Contains("/Login.aspx", site.Html)

        site.SignIn()
        site.Open()
        Assert.True(site.Lists("000201"))
        Assert.True(site.Lists("000202"))
        Assert.False(site.Lists("000203"))
        Assert.False(site.Lists("000204"))
        Assert.False(site.Lists("000205"))
        ' 000201 must appear inside ItemTable, before that table's closing tag.
        Assert.Matches("id=""ItemTable""((?!</table>)[\s\S])*000201", site.Html)
        Assert.Contains("value=""" & Date.Today.AddDays(-7).ToString("dd/MM/yyyy") & """", site.Html)
        Assert.Contains("value=""" & Date.Today.ToString("dd/MM/yyyy") & """", site.Html)
    End Sub

    <Fact>
    Public Sub SearchPadsTheGrnNumberAndChecksTheDates()
        Dim site As New Site()
        site.AddGrn("000123", 1)
        site.AddGrn("000124", 1)
        site.SignIn()
        site.Open()

        ' "123" should be padded to six digits, shown back in the box and matched exactly, so
        ' 000124 is dropped.
        site.PostBack("GRNsearchBtn", New Dictionary(Of String, String) From {{"GRNsearchTxt", "123"}})
        Assert.True(site.Lists("000123"))
        Assert.False(site.Lists("000124"))
        Assert.Contains("value=""000123""", site.Html)

        ' From date is tomorrow, while the To box keeps today.
        site.PostBack("GRNsearchBtn", New Dictionary(Of String, String) From {{"txtFrmDate", Date.Today.AddDays(1).ToString("dd/MM/yyyy")}})
        Assert.Contains("From Date Cannot be Greater than To Date", site.Html)

        ' The 31st of February fails the exact parse. Focus should then go to the bad box, and
        ' that focus script needs the browser User-Agent that Site sets.
        site.PostBack("GRNsearchBtn", New Dictionary(Of String, String) From {{"txtToDate", "31/02/2026"}})
        Assert.Contains("Invalid To Date", site.Html)
        Assert.Contains("WebForm_AutoFocus('txtToDate')", site.Html)

        site.PostBack("GRNsearchBtn", New Dictionary(Of String, String) From {{"txtFrmDate", "31/02/2026"}})
        Assert.Contains("Invalid From Date", site.Html)
    End Sub

    <Fact>
    Public Sub SaveMarksTheTickedGrns()
        Dim site As New Site()
        Dim full = site.AddGrn("000301", 1)
        Dim part = site.AddGrn("000302", 1)
        site.SignIn()
        site.Open()

        ' With no box ticked, the page refuses to save.
        site.PostBack("btnSave")
        Assert.Contains("Please select one item", site.Html)

        ' Remarks too long for the second row fail its update, and the first row's is rolled back.
        site.PostBack("btnSave", New Dictionary(Of String, String) From {
            {site.Row(full) & "$ChkFullypaid", "on"}, {site.Row(part) & "$ChkParPaid", "on"}, {site.Row(part) & "$txtRemarks", New String("x"c, 501)}})
        ' "Data Not Saved" is the page's message for a failed save.
        Assert.Contains("Data Not Saved", site.Html)
        Assert.Equal("N", Site.Execute("SELECT puc_paidstatus FROM grn WHERE puc_slno = @p0", full))

        site.PostBack("btnSave", New Dictionary(Of String, String) From {
            {site.Row(full) & "$ChkFullypaid", "on"}, {site.Row(part) & "$ChkParPaid", "on"}, {site.Row(part) & "$txtRemarks", "it's due"}})
        ' 000301, now F, leaves the unpaid list, while 000302, now P, stays.
        Assert.Contains("Data Saved Successfully", site.Html)
        Assert.False(site.Lists("000301"))
        Assert.True(site.Lists("000302"))
        ' A PostgreSQL boolean joined with || shows as "true". The marking user is Code because
        ' SignIn put Code in UserCode.
        Assert.Equal("F " & site.Code & " true", Site.Execute("SELECT puc_paidstatus || ' ' || puc_paidmarkuser || ' ' || (puc_paidmarkdate IS NOT NULL) FROM grn WHERE puc_slno = @p0", full))
        ' The apostrophe in "it's due" should be stored stripped, as "its due".
        Assert.Equal("P its due " & site.Code, Site.Execute("SELECT puc_paidstatus || ' ' || puc_paidremarks || ' ' || puc_paidmarkuser FROM grn WHERE puc_slno = @p0", part))
    End Sub

    <Fact>
    Public Sub PaidListShowsTheMarkedGrnsAndCloseGoesBack()
        Dim site As New Site()
        site.AddGrn("000401", 1)
        site.AddGrn("000402", 1, "F")
        site.AddGrn("000403", 1, "P")
        ' Code is also a users row, so the list's LEFT JOIN gives "User " & Code.
        Site.Execute("UPDATE grn SET puc_paidmarkuser = @p0, puc_paidremarks = 'cheque sent' WHERE st_code = @p0", site.Code)
        site.SignIn()
        site.Open()

        ' Preview shows only F and P rows, labelled by the CASE in GRNPaidList.
        site.PostBack("btnPreview")
        Assert.False(site.Lists("000401"))
        Assert.True(site.Lists("000402"))
        Assert.True(site.Lists("000403"))
        Assert.Contains("Fully Paid", site.Html)
        Assert.Contains("Partially Paid", site.Html)
        Assert.Contains("User " & site.Code, site.Html)
        Assert.Contains("cheque sent", site.Html)

        ' Close returns to the unpaid list: N is shown again, F is not.
        site.PostBack("btnCancel")
        Assert.True(site.Lists("000401"))
        Assert.False(site.Lists("000402"))
    End Sub
End Class
