' Lists goods received notes awaiting payment and lets the user mark each one as fully or
' partially paid. A second view lists notes already marked as paid. Both lists are filtered by the
' date range, an optional GRN number, an optional supplier code and the store counter held in
' session. A supplier filter counts only when the typed name equals the hidden name set by a pick
' from the LoadAjax suggestion list. Saving gathers the checked rows of the unpaid list into one
' GRNPaymentDto. Preview and Cancel switch between the two views by toggling visibility.
Imports System.Web.Services
Imports System.Text
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web


Partial Public Class PharmacyStore_GRNPaymentMarking
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' One helper instance per page request, used here for session checks, date parsing,
    ''' client-side messages and exception logging.
    ''' </summary>
    Private _genFn As New GenFunction

    ''' <summary>
    ''' Runs on every request. Only the first load seeds the date fields and binds the unpaid list;
    ''' postbacks keep what the user typed.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim objPharmacy As New Cylaza.Mediware.CAS.Domain.PharmacyStoreBLL
            Dim pharmdaystable As DataTable
            Dim intstrqdays As Integer
            ' The back-days setting comes from the first row only. With no row, intstrqdays stays
            ' 0 and the From date defaults to today.
            pharmdaystable = objPharmacy.Getpendingreqbackday(Session("StoreCounter"), Session("HoCode"))
            intstrqdays = 0
            If pharmdaystable.Rows.Count > 0 Then
                intstrqdays = pharmdaystable.Rows(0)("psn_pendreqbackdays")

            End If

            If Not IsPostBack Then

                ' If psn_pendreqbackdays is 30, From opens 30 days before today. The dd/MM/yyyy
                ' format must match the format FillRepeater passes to ConvertToDate.
                txtFrmDate.Value = DateTime.Now.AddDays(-intstrqdays).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                txtToDate.Value = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                _genFn.CheckSession()
                ' The paid list is not bound here; it is filled only when Preview or Search is
                ' used.
                FillRepeater("")
            End If

            ' Registered on every request so the client paging and table setup runs again after
            ' each re-render. The Fill methods use the same type and key, so only the first
            ' registration in a request is emitted.
            ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "getscript", "setPageNation();setDatatable();", True)
            _genFn.CheckSession()

        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' An empty box reloads both lists without a GRN filter. Otherwise the number is left-padded
    ''' with zeros to six characters, so "123" becomes "000123". The padded form is also written
    ''' back to the box.
    ''' </summary>
    Protected Sub GRNsearchBtn_ServerClick(sender As Object, e As EventArgs) Handles GRNsearchBtn.ServerClick
        Try
            If GRNsearchTxt.Text = "" Then
                FillRepeater("")
                FillGrnPaidrepeater("")
            Else
                GRNsearchTxt.Text = GRNsearchTxt.Text.PadLeft(6, "0"c)
                FillRepeater(GRNsearchTxt.Text.PadLeft(6, "0"c))
                FillGrnPaidrepeater(GRNsearchTxt.Text.PadLeft(6, "0"c))
            End If
        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Binds rptGRNWiseSearch. Any validation failure shows a client warning and leaves the
    ''' previous binding unchanged.
    ''' </summary>
    Sub FillRepeater(Optional ByVal grno As String = "")
        Try
            Dim dt As New DataTable
            Dim GRNSearchBLL As New GRNSearchBLL
            Dim StartDate, EndDate As Date
            ' An empty date field is not parsed, so its variable keeps the Date default, the
            ' minimum date.
            If txtFrmDate.Value.Trim.Length > 0 Then
                If Not _genFn.ConvertToDate(txtFrmDate.Value.Trim, StartDate, "dd/MM/yyyy") Then
                    _genFn.RunScript(Me, "ShowError('Warning','Invalid From Date ');", True)
                    txtFrmDate.Focus()
                    Exit Sub
                End If
            End If
            If txtToDate.Value.Trim.Length > 0 Then
                If Not _genFn.ConvertToDate(txtToDate.Value.Trim, EndDate, "dd/MM/yyyy") Then
                    _genFn.RunScript(Me, "ShowError('Warning','Invalid To Date ');", True)
                    txtToDate.Focus()
                    Exit Sub
                End If
            End If
            ' An empty From passes this check because of the minimum date. A filled From with an
            ' empty To fails it, because EndDate is still the minimum date.
            If Date.Compare(StartDate, EndDate) > 0 Then
                _genFn.RunScript(Me, "ShowError('Warning','From Date Cannot be Greater than To Date ');", True)
                txtFrmDate.Focus()
                Exit Sub
            End If
            Dim SUCode As String = ""
            Dim VarStoreCounter As String = ""
            ' Typed text that differs from the name chosen in the suggestion list is rejected, so
            ' free-typed supplier names are refused. An empty box leaves SUCode as an empty
            ' string.
            If Len(Trim(txtSupplierName.Value)) > 0 And txtSupplierName.Value <> hidSupplierName.Value Then
                _genFn.RunScript(Me, "ShowError('Warning','Please select a valid supplier ');", True)
                Exit Sub
            ElseIf Len(Trim(txtSupplierName.Value)) > 0 And Len(Trim(hidSupplierCode.Value)) Then
                SUCode = hidSupplierCode.Value
            End If
            ' The store counter from session limits the list to the current store.
            VarStoreCounter = Session("StoreCounter")
            dt = GRNSearchBLL.GRNPaymentList(StartDate, EndDate, grno, SUCode, VarStoreCounter)
            rptGRNWiseSearch.DataSource = dt
            rptGRNWiseSearch.DataBind()

            ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "getscript", "setPageNation();setDatatable();", True)

        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Same validation and filter flow as FillRepeater, but without the From-after-To check, and it
    ''' binds RptPaidGrn from GRNPaidList.
    ''' </summary>
    Sub FillGrnPaidrepeater(Optional ByVal grno As String = "")
        Try
            Dim dt As New DataTable
            Dim GRNSearchBLL As New GRNSearchBLL
            Dim StartDate, EndDate As Date
            If txtFrmDate.Value.Trim.Length > 0 Then
                If Not _genFn.ConvertToDate(txtFrmDate.Value.Trim, StartDate, "dd/MM/yyyy") Then
                    _genFn.RunScript(Me, "ShowError('Warning','Invalid From Date ');", True)
                    txtFrmDate.Focus()
                    Exit Sub
                End If
            End If
            If txtToDate.Value.Trim.Length > 0 Then
                If Not _genFn.ConvertToDate(txtToDate.Value.Trim, EndDate, "dd/MM/yyyy") Then
                    _genFn.RunScript(Me, "ShowError('Warning','Invalid To Date ');", True)
                    txtToDate.Focus()
                    Exit Sub
                End If
            End If
            Dim SUCode As String = ""
            Dim VarStoreCounter As String = ""
            If Len(Trim(txtSupplierName.Value)) > 0 And txtSupplierName.Value <> hidSupplierName.Value Then
                _genFn.RunScript(Me, "ShowError('Warning','Please select a valid supplier ');", True)
                Exit Sub
            ElseIf Len(Trim(txtSupplierName.Value)) > 0 And Len(Trim(hidSupplierCode.Value)) Then
                SUCode = hidSupplierCode.Value
            End If
            VarStoreCounter = Session("StoreCounter")
            dt = GRNSearchBLL.GRNPaidList(StartDate, EndDate, grno, SUCode, VarStoreCounter)
            RptPaidGrn.DataSource = dt
            RptPaidGrn.DataBind()

            ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "getscript", "setPageNation();setDatatable();", True)

        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Uses two passes over the unpaid list. The first stops at the first checked row to confirm
    ''' that something was selected. The second builds one detail entry per checked row.
    ''' </summary>
    Protected Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.ServerClick
        Dim ChkFullypaid As CheckBox
        Dim ChkParPaid As CheckBox
        Dim GRNPayments As New GRNPaymentDto
        Dim GRNPaymentDetails As New List(Of GRNPaymentDetailsDto)
        Dim blncheck As Boolean
        Dim GRNSearchBLL As New GRNSearchBLL
        Dim Cnt As Integer

        blncheck = False
        If rptGRNWiseSearch.Items.Count <= 0 Then
            _genFn.RunScript(Me, "ShowError('Warning','No Data to Save.');", True)
            Exit Sub
        End If
        ' Each repeater item must contain the controls ChkFullypaid and ChkParPaid. Otherwise
        ' DirectCast returns Nothing and reading Checked throws; this handler has no Try block to
        ' catch that.
        For Cnt = 0 To rptGRNWiseSearch.Items.Count - 1
            ChkFullypaid = DirectCast(rptGRNWiseSearch.Items(Cnt).FindControl("ChkFullypaid"), CheckBox)
            ChkParPaid = DirectCast(rptGRNWiseSearch.Items(Cnt).FindControl("ChkParPaid"), CheckBox)
            If ChkFullypaid.Checked = True Or ChkParPaid.Checked = True Then
                blncheck = True
                Exit For
            End If
        Next
        If blncheck = False Then
            _genFn.RunScript(Me, "ShowError('Warning','Please select one item ');", True)
            Exit Sub
        End If



        Dim rowindex As Integer
        Dim GRNPayment As GRNPaymentDetailsDto
        For rowindex = 0 To rptGRNWiseSearch.Items.Count - 1
            ChkFullypaid = DirectCast(rptGRNWiseSearch.Items(rowindex).FindControl("ChkFullypaid"), CheckBox)
            ChkParPaid = DirectCast(rptGRNWiseSearch.Items(rowindex).FindControl("ChkParPaid"), CheckBox)
            If ChkFullypaid.Checked = True Or ChkParPaid.Checked Then
                GRNPayment = New GRNPaymentDetailsDto
                ' The hidden Puc_Slno value identifies which receipt record the payment mark
                ' applies to.
                GRNPayment.PucSlno = Trim(CType(rptGRNWiseSearch.Items(rowindex).FindControl("Puc_Slno"), HtmlControls.HtmlInputHidden).Value)
                ' Single quotes are removed from the remarks before saving, so "don't" is stored
                ' as "dont".
                GRNPayment.Remarks = Trim(CType(rptGRNWiseSearch.Items(rowindex).FindControl("txtRemarks"), HtmlControls.HtmlTextArea).Value).Replace("'", "")
                ' When both boxes are checked, Fully paid wins, so "F" is stored.
                If ChkFullypaid.Checked = True Then
                    GRNPayment.PaidStatus = "F"
                ElseIf ChkParPaid.Checked = True Then
                    GRNPayment.PaidStatus = "P"
                Else
                    GRNPayment.PaidStatus = "N"
                End If
                ' Records which user made the mark, taken from session.
                GRNPayment.Paidmarkuser = Session("usercode")
                GRNPaymentDetails.Add(GRNPayment)
            End If
        Next
        GRNPayments.itemlist = GRNPaymentDetails
        Dim ResultReturn As Object
        If rptGRNWiseSearch.Items.Count > 0 Then
            ResultReturn = GRNSearchBLL.SaveGrnPayment(GRNPayments)
            ' The result is converted with CBool. On success, the unpaid list is rebound with no
            ' GRN filter but with the current date and supplier fields.
            If CBool(ResultReturn) = True Then
                _genFn.RunScript(Me, "ShowError('Info','Data Saved Successfully');", False)
                FillRepeater("")
            Else
                _genFn.RunScript(Me, "ShowError('Error','Data Not Saved')", False)
            End If

        Else
            ResultReturn = False
            _genFn.RunScript(Me, "ShowError('Warning','No Data to Save.');", True)
            Exit Sub
        End If



    End Sub

    ''' <summary>
    ''' Switches to the paid view. It hides the unpaid section and its buttons, clears the GRN and
    ''' supplier filters but keeps the dates, then binds the paid list.
    ''' </summary>
    Protected Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.ServerClick
        DivGRN.Visible = False
        DivPaidGrn.Visible = True
        btnClose.Visible = False
        btnSave.Visible = False
        btnCancel.Visible = True
        btnPreview.Visible = False
        divImgstatus.Visible = False
        GRNsearchTxt.Text = ""
        txtSupplierName.Value = ""
        hidSupplierCode.Value = ""
        hidSupplierName.Value = ""
        FillGrnPaidrepeater("")
    End Sub

    ''' <summary>
    ''' Returns an empty string for a database null. Otherwise it cuts to Len characters with no
    ''' ellipsis, so "Paracetamol" with 5 gives "Parac". The length test uses the trimmed text, but
    ''' the cut and the return use the untrimmed text.
    ''' </summary>
    Protected Function TrimString(obj As Object, Len As Integer) As String
        If IsDBNull(obj) Then
            Return ""
        End If

        If obj.ToString().Trim().Length > Len Then
            Return obj.ToString().Substring(0, Len)
        End If
        Return obj.ToString()
    End Function

    ''' <summary>
    ''' Reverses btnPreview_Click: shows the unpaid view and its buttons again, clears the same
    ''' filters, and rebinds the unpaid list.
    ''' </summary>
    Protected Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.ServerClick
        DivGRN.Visible = True
        DivPaidGrn.Visible = False
        btnClose.Visible = True
        btnSave.Visible = True
        btnCancel.Visible = False
        divImgstatus.Visible = True
        btnPreview.Visible = True
        GRNsearchTxt.Text = ""
        txtSupplierName.Value = ""
        hidSupplierCode.Value = ""
        hidSupplierName.Value = ""
        FillRepeater()
    End Sub
    ''' <summary>
    ''' Page method called from client script for supplier suggestions. It returns an HTML list
    ''' fragment rather than data.
    ''' </summary>
    <WebMethod()>
    Public Shared Function LoadAjax(ByVal paramData As Dictionary(Of String, String)) As String

        Dim dt As New DataTable
        Dim sb As New System.Text.StringBuilder
        Try
            ' With no user code in session, it returns a red "Session Expired" list item instead
            ' of results.
            If Len(HttpContext.Current.Session("UserCode")) <= 0 Then
                sb.AppendLine("<Ul>")
                sb.AppendLine("<li><a><span style='color:red'>Session Expired</span></a><li>")
                sb.AppendLine("</Ul>")
                Return sb.ToString()
            End If

            ' A missing "Type" key throws, and the catch below returns "Initializing Error". Any
            ' type other than "Supplier" returns an empty string.
            Select Case paramData("Type")
                Case "Supplier"
                    Dim SBll As New PharmacyStoreBLL
                    dt = SBll.GetSupplier(Trim(HttpContext.Current.Session("StoreCounter")), paramData("sFilter"), "")
                    If dt.Rows.Count > 0 Then
                        sb.AppendLine("<Ul style='white-space: nowrap;'>")
                        Dim intrw As Integer = 0
                        For Each Row As DataRow In dt.Rows
                            ' The test runs before the append with intrw counting from 0, so at
                            ' most 51 suppliers are written.
                            If intrw > 50 Then
                                Exit For
                            End If
                            ' Names are shown in proper case, so "ACME DRUGS" is displayed as
                            ' "Acme Drugs".
                            Dim supName As String = StrConv(Row("SUC_NAME"), VbStrConv.ProperCase)
                            Dim supCode As String = Convert.ToString(Row("SU_CODE"))
                            ' Name and code sit inside a single-quoted script string within a
                            ' double-quoted onclick attribute. They are therefore
                            ' JavaScript-encoded first, then attribute-encoded. The visible link
                            ' text is built by HighlightMatch, which HTML-encodes it.
                            sb.AppendLine("<li><a href='javascript:void(0)' onclick=" & Chr(34) & "javascript:InsertSupplier('" & HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(supName)) & "','" & HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(supCode)) & "');" & Chr(34) & ">" & HighlightMatch(supName, paramData("sFilter")) & "</a></li>")
                            intrw = intrw + 1
                        Next
                        sb.AppendLine("</Ul>")
                    Else
                        sb.AppendLine("<Ul>")
                        sb.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        sb.AppendLine("</Ul>")
                    End If
            End Select


            Return sb.ToString()
        Catch ex As Exception
            Dim _genFn As New GenFunction
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "Initializing Error"

        End Try
    End Function

    ''' <summary>
    ''' Wraps every case-insensitive occurrence of the filter in a red span and HTML-encodes all
    ''' text. Regex.Escape makes characters such as "." or "(" in the filter match literally.
    ''' </summary>
    Private Shared Function HighlightMatch(ByVal text As String, ByVal filter As String) As String
        Dim sbOut As New System.Text.StringBuilder
        Dim pos As Integer = 0
        For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(text, System.Text.RegularExpressions.Regex.Escape(filter), System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' Encodes the plain text between the end of the previous match and the start of this
            ' one.
            sbOut.Append(HttpUtility.HtmlEncode(text.Substring(pos, m.Index - pos)))
            ' The match is shown in the text's own casing. For example, "Apex Pharma" with "PHA"
            ' gives "Apex " plus a red "Pha" plus "rma".
            sbOut.Append("<span style='color:red'>").Append(HttpUtility.HtmlEncode(m.Value)).Append("</span>")
            pos = m.Index + m.Length
        Next
        ' Adds whatever follows the last match; with no match, this is the whole encoded name. An
        ' empty filter matches at every position, producing empty spans, so the visible text is
        ' unchanged.
        sbOut.Append(HttpUtility.HtmlEncode(text.Substring(pos)))
        Return sbOut.ToString()
    End Function


End Class
