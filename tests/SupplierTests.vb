Imports System.Collections.Generic
Imports System.Net.Http
Imports System.Text
Imports System.Web.Script.Serialization
Imports Xunit

Public Class SupplierTests

    ''' <summary>
    ''' Posts straight to the LoadAjax page method as JSON, with the filter placed in the text as
    ''' is. The result string comes wrapped under the key "d".
    ''' </summary>
    Private Shared Function Suggest(ByVal site As Site, ByVal filter As String) As String
        Dim body = "{""paramData"": {""Type"": ""Supplier"", ""sFilter"": """ & filter & """}}"
        Dim response = site.Client.PostAsync(Site.PageUrl & "/LoadAjax", New StringContent(body, Encoding.UTF8, "application/json")).Result
        Return New JavaScriptSerializer().Deserialize(Of Dictionary(Of String, String))(response.Content.ReadAsStringAsync().Result)("d")
    End Function

    <Fact>
    Public Sub SuggestionsListTheStoresSuppliersMatchingTheFilter()
        Dim site As New Site()
        ' Not signed in, the session holds no store.
        Assert.Contains("Session Expired", Suggest(site, "pha"))

        site.SignIn()
        Dim list = Suggest(site, "pha")
        ' The stored name is "APEX PHARMA", but it should come back as "Apex Pharma" with the
        ' matched "Pha" in red. The match ignores case, as GetSupplier's lower() does.
        Assert.Contains("InsertSupplier('Apex Pharma','" & site.Code & "')", list)
        Assert.Contains("Apex <span style='color:red'>Pha</span>rma", list)
        Assert.Contains("No Data Found", Suggest(site, "zzz"))
    End Sub

    <Fact>
    Public Sub SearchFiltersByTheChosenSupplierOnly()
        Dim site As New Site()
        site.AddGrn("000501", 1)
        Dim beta = site.AddGrn("000502", 1)
        ' Adds a second supplier of the same store, coded Code & "B", and moves 000502 to it.
        Site.Execute("INSERT INTO supplier VALUES (@p0 || 'B', 'BETA LABS', @p0); UPDATE grn SET su_code = @p0 || 'B' WHERE puc_slno = @p1", site.Code, beta)
        site.SignIn()
        site.Open()

        ' The chosen supplier travels in the hidden name and code fields, and the list filters by
        ' that code.
        site.PostBack("GRNsearchBtn", New Dictionary(Of String, String) From {
            {"txtSupplierName", "Apex Pharma"}, {"hidSupplierName", "Apex Pharma"}, {"hidSupplierCode", site.Code}})
        Assert.True(site.Lists("000501"))
        Assert.False(site.Lists("000502"))

        ' Only the text box changes here, and a name that is not a chosen supplier should be
        ' refused.
        site.PostBack("GRNsearchBtn", New Dictionary(Of String, String) From {{"txtSupplierName", "Apex"}})
        Assert.Contains("Please select a valid supplier", site.Html)
    End Sub
End Class
