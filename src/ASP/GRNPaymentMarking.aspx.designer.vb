Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Public Class pharmacystore_grnpaymentmarking_aspx
        Inherits PharmacyStore_GRNPaymentMarking
        Implements System.Web.SessionState.IRequiresSessionState

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/PharmacyStore/GRNPaymentMarking.aspx"
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function BuildTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("GRN Wise Search"))
            Return title
        End Function

        Private Function BuildStyleSheetLink(ByVal href As String) As HtmlLink
            Dim link As New HtmlLink()
            link.Href = href
            Dim attributes As IAttributeAccessor = link
            attributes.SetAttribute("rel", "stylesheet")
            attributes.SetAttribute("type", "text/css")
            Return link
        End Function

        Private Function BuildHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Head1 = head
            head.ID = "Head1"
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(BuildTitle())
            parser.AddParsedSubObject(BuildStyleSheetLink("../CSS/EMRStyle.css"))
            parser.AddParsedSubObject(BuildStyleSheetLink("../CSS/EMRPatientRecord.css"))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(BuildStyleSheetLink("../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(BuildStyleSheetLink("../CSS/jquery-DT-pagination.css"))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <script src=""../Scripts/GRNPaymentMarking.js"" type=""text/javascript""></script>"))
            parser.AddParsedSubObject(New LiteralControl(String.Join(vbCrLf, New String() {
                "",
                "    <style type=""text/css"">",
                "        .OrderList",
                "        {",
                "            background: url(../Images/OrderList.jpg) repeat-x left;",
                "            width: 100%;",
                "            float: left;",
                "        }",
                "        .OrderList table thead tr th:nth-child(1)",
                "        {",
                "            width: 4%;",
                "        }",
                "        .OrderList table thead tr th:nth-child(2), .OrderList table thead tr th:nth-child(3), .OrderList table thead tr th:nth-child(4), .OrderList table thead tr th:nth-child(5),",
                "        .OrderList table thead tr th:nth-child(6), .OrderList table thead tr th:nth-child(7), .OrderList table thead tr th:nth-child(8)",
                "        {",
                "            width: 10%;",
                "        }",
                "        .OrderList table thead tr th:nth-child(9)",
                "        {",
                "            width: 7%;",
                "            text-align: left;",
                "            padding-left: 2%;",
                "        }",
                "        #ItemTable .dataTables_filter",
                "        {",
                "            width: 35% !important;",
                "        }",
                "        #divDRorOPSearchResult .dataTables_filter",
                "        {",
                "            width: 32% !important;",
                "        }",
                "        .BDRConsult table thead tr th:nth-child(2)",
                "        {",
                "            display: none !important;",
                "        }",
                "        #ItemTable th",
                "        {",
                "            font-size: 11px;",
                "            font-weight: bold;",
                "            color: Black;",
                "            width: 10%;",
                "            background: #A8CEF5;",
                "            text-align: left;",
                "            padding-left: 1%;",
                "        }",
                "        .BDRConsult table thead tr th:nth-child(6) {",
                "            display: none !important;",
                "        }",
                "        .hdrmsg",
                "        {",
                "            font-size: 12px !important;",
                "        }",
                "        .divDicEnable",
                "        {",
                "            outline: 0px solid;",
                "            color: #000000;",
                "            height: 23px;",
                "            width: 13%;",
                "            font-size: 13px;",
                "            font-family: Verdana, sans-serif;",
                "            margin-left: 3px;",
                "            margin-right: 5px;",
                "            border-radius: 5px;",
                "        }",
                "        .chkClassFullyPaid",
                "        {",
                "            margin-left: 20% !important;",
                "        }",
                "        .chkClassParPaid",
                "        {",
                "            margin-left: 60% !important;",
                "        }",
                "        .OrderList-CSS table thead tr th:nth-child(1)",
                "        {",
                "            display: none;",
                "        }",
                "        .Trimchar",
                "        {",
                "            overflow: hidden;",
                "            white-space: nowrap;",
                "            text-overflow: ellipsis;",
                "        }",
                "    </style>",
                ""})))
            Return head
        End Function

        Private Function BuildScriptManager() As ScriptManager
            Dim manager As New ScriptManager()
            ScriptManager2 = manager
            manager.ID = "ScriptManager2"
            Return manager
        End Function

        Private Sub BuildLoadMessageTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divNormalMessage"" style=""margin-top:7%;position: absolute;width: 87%;margin-left: 6%;"">" & vbCrLf & "                Processing.. Please Wait..." & vbCrLf & "            </div>" & vbCrLf & "        "))
        End Sub

        Private Function BuildLoadMessage() As UpdateProgress
            Dim progress As New UpdateProgress()
            divLoadMessage = progress
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildLoadMessageTemplate))
            progress.ID = "divLoadMessage"
            Return progress
        End Function

        Private Function BuildFromDate() As HtmlInputText
            Dim input As New HtmlInputText()
            txtFrmDate = input
            input.TemplateControl = Me
            Dim attributes As IAttributeAccessor = input
            attributes.SetAttribute("type", "text")
            attributes.SetAttribute("onclick", "javascript: NewCal('txtFrmDate', 'ddmmyyyy')")
            attributes.SetAttribute("style", "width: 6%;")
            input.ID = "txtFrmDate"
            attributes.SetAttribute("readonly", "readonly")
            Return input
        End Function

        Private Function BuildToDate() As HtmlInputText
            Dim input As New HtmlInputText()
            txtToDate = input
            input.TemplateControl = Me
            Dim attributes As IAttributeAccessor = input
            attributes.SetAttribute("type", "text")
            attributes.SetAttribute("onclick", "javascript: NewCal('txtToDate', 'ddmmyyyy')")
            attributes.SetAttribute("style", "width: 6%;")
            input.ID = "txtToDate"
            attributes.SetAttribute("readonly", "readonly")
            Return input
        End Function

        Private Function BuildSupplierName() As HtmlInputText
            Dim input As New HtmlInputText()
            txtSupplierName = input
            input.TemplateControl = Me
            input.ID = "txtSupplierName"
            Dim attributes As IAttributeAccessor = input
            attributes.SetAttribute("autofocus", "")
            attributes.SetAttribute("autocomplete", "Off")
            attributes.SetAttribute("class", "divDicEnable")
            attributes.SetAttribute("placeholder", "Supplier")
            attributes.SetAttribute("type", "text")
            Return input
        End Function

        Private Function BuildSupplierNameHidden() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidSupplierName = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSupplierName"
            Return hidden
        End Function

        Private Function BuildSupplierCodeHidden() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidSupplierCode = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidSupplierCode"
            Return hidden
        End Function

        Private Function BuildGrnSearchText() As TextBox
            Dim textBox As New TextBox()
            GRNsearchTxt = textBox
            textBox.TemplateControl = Me
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "GRNsearchTxt"
            CType(textBox, IAttributeAccessor).SetAttribute("style", "width:11%;")
            Return textBox
        End Function

        Private Function BuildGrnSearchButton() As HtmlInputButton
            Dim button As New HtmlInputButton()
            GRNsearchBtn = button
            button.TemplateControl = Me
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "GRNsearchBtn"
            button.Value = "Search"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
            Return button
        End Function

        Private Sub BuildGrnHeaderTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(String.Join(vbCrLf, New String() {
                "",
                "                                    <table border=""1"" class=""ItemTable"" id=""ItemTable"" style=""float: left"">",
                "                                        <thead>",
                "                                            <tr>",
                "                                            </tr>",
                "                                        </thead>",
                "                                "})))
        End Sub

        Private Sub BuildGrnFooterTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </table>" & vbCrLf & "                                "))
        End Sub

        Private Function BuildSearchRowLiteral() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(9, 8)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                    <body>" & vbCrLf & "                                        <tr>" & vbCrLf & "                                            <td style=""width: 5%;"">" & vbCrLf & "                                                ")
            literal.SetStaticString(1, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%;"">" & vbCrLf & "                                                ")
            literal.SetStaticString(2, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%;"">" & vbCrLf & "                                              " & vbCrLf & "                                                 ")
            literal.SetStaticString(3, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%;"">" & vbCrLf & "                                                ")
            literal.SetStaticString(4, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%;"">" & vbCrLf & "                                                ")
            literal.SetStaticString(5, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%;"" title=""")
            literal.SetStaticString(6, """>" & vbCrLf & "                                                 <div class=""Trimchar"">" & vbCrLf & "                                        ")
            literal.SetStaticString(7, "</div>" & vbCrLf & "                                            </td>" & vbCrLf & "                                           " & vbCrLf & "                                            <td style=""width: 10%;text-align:right;padding-right:2%;"">" & vbCrLf & "                                               ")
            literal.SetStaticString(8, vbCrLf & "                                                    ")
            AddHandler literal.DataBinding, AddressOf BindSearchRowLiteral
            Return literal
        End Function

        Public Sub BindSearchRowLiteral(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
            Dim item As RepeaterItem = DirectCast(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, Convert.ToString(item.ItemIndex + 1, CultureInfo.CurrentCulture))
            literal.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("PU_NO"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(2, Convert.ToString(If(IsDBNull(item.DataItem("PUD_DATE")), "", New GenFunction().GetDateString(item.DataItem("PUD_DATE"), "dd/MM/yyyy")), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("PUC_BILLNO"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(4, Convert.ToString(If(IsDBNull(item.DataItem("PUD_BILLDATE")), "", New GenFunction().GetDateString(item.DataItem("PUD_BILLDATE"), "dd/MM/yyyy")), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(5, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("SUC_NAME"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(6, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("SUC_NAME"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(7, Convert.ToString(If(IsDBNull(item.DataItem("PUN_AMOUNT")), "", FormatNumber(item.DataItem("PUN_AMOUNT"), 2, , TriState.False)), CultureInfo.CurrentCulture))
        End Sub

        Private Function BuildSlnoHidden() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "Puc_Slno"
            AddHandler hidden.DataBinding, AddressOf BindSlnoHidden
            Return hidden
        End Function

        Public Sub BindSlnoHidden(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            hidden.Value = Convert.ToString(Eval("PUC_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        Private Function BuildFullyPaidCheck() As CheckBox
            Dim check As New CheckBox()
            check.TemplateControl = Me
            check.ApplyStyleSheetSkin(Me)
            check.ID = "ChkFullypaid"
            Dim attributes As IAttributeAccessor = check
            attributes.SetAttribute("onclick", "CheckSelected(this);")
            attributes.SetAttribute("class", "chkClassFullyPaid")
            Return check
        End Function

        Private Function BuildPartPaidCheck() As CheckBox
            Dim check As New CheckBox()
            check.TemplateControl = Me
            check.ApplyStyleSheetSkin(Me)
            check.ID = "ChkParPaid"
            Dim attributes As IAttributeAccessor = check
            attributes.SetAttribute("onclick", "CheckSelected(this);")
            attributes.SetAttribute("Style", "    margin-left: 20%;")
            attributes.SetAttribute("class", "chkClassParPaid")
            Return check
        End Function

        Private Function BuildPaidStatusImage() As HtmlInputImage
            Dim image As New HtmlInputImage()
            image.TemplateControl = Me
            Dim attributes As IAttributeAccessor = image
            attributes.SetAttribute("type", "image")
            image.ID = "imgpaidstatus"
            attributes.SetAttribute("title", "Partailly Paid")
            attributes.SetAttribute("style", "border: none;    margin-bottom: -10%;")
            image.Src = "~/img/ConfirmGreen.png"
            AddHandler image.DataBinding, AddressOf BindPaidStatusImage
            Return image
        End Function

        Public Sub BindPaidStatusImage(ByVal sender As Object, ByVal e As EventArgs)
            Dim image As HtmlInputImage = DirectCast(sender, HtmlInputImage)
            image.Visible = If(Eval("PUC_PAIDSTATUS") = "P", True, False)
        End Sub

        Private Function BuildRemarksArea() As HtmlTextArea
            Dim area As New HtmlTextArea()
            area.TemplateControl = Me
            area.Name = "txtRemarks"
            area.ID = "txtRemarks"
            area.Rows = 5
            area.Cols = 20
            Dim attributes As IAttributeAccessor = area
            attributes.SetAttribute("placeholder", "Remarks")
            attributes.SetAttribute("autocomplete", "Off")
            attributes.SetAttribute("style", "width: 91%; height: 15px; text-align: left; padding-right: 2px;")
            attributes.SetAttribute("maxlength", "500")
            AddHandler area.DataBinding, AddressOf BindRemarksArea
            Return area
        End Function

        Public Sub BindRemarksArea(ByVal sender As Object, ByVal e As EventArgs)
            Dim area As HtmlTextArea = DirectCast(sender, HtmlTextArea)
            area.Value = Convert.ToString(Eval("PUC_PAIDREMARKS"), CultureInfo.CurrentCulture)
        End Sub

        Private Sub BuildSearchItemTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(BuildSearchRowLiteral())
            parser.AddParsedSubObject(BuildSlnoHidden())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align:center;width:5%;"">" & vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildFullyPaidCheck())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                            <td style=""text-align:left;width:5%;"">" & vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildPartPaidCheck())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildPaidStatusImage())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                              <td style=""width: 20%;"">" & vbCrLf & "                                                   "))
            parser.AddParsedSubObject(BuildRemarksArea())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                " & vbCrLf & "                                </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    </body>" & vbCrLf & "                                "))
        End Sub

        Private Function BuildSearchRepeater() As Repeater
            Dim repeater As New Repeater()
            rptGRNWiseSearch = repeater
            repeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildGrnHeaderTemplate))
            repeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildSearchItemTemplate))
            repeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildGrnFooterTemplate))
            repeater.ID = "rptGRNWiseSearch"
            Return repeater
        End Function

        Private Function BuildGrnDiv() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            DivGRN = div
            div.TemplateControl = Me
            div.ID = "DivGRN"
            CType(div, IAttributeAccessor).SetAttribute("style", "height: 450px; overflow:auto;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    " & vbCrLf & "                            <div class=""spacerdiv"">" & vbCrLf & "                            </div>" & vbCrLf & "                         "))
            parser.AddParsedSubObject(BuildSearchRepeater())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       " & vbCrLf & "                "))
            Return div
        End Function

        Private Function BuildPaidRowLiteral() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(13, 12)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                    <body>" & vbCrLf & "                                        <tr>" & vbCrLf & "                                            <td style=""width: 5%;"">" & vbCrLf & "                                                ")
            literal.SetStaticString(1, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%;"">" & vbCrLf & "                                                ")
            literal.SetStaticString(2, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%;"">" & vbCrLf & "                                              " & vbCrLf & "                                                 ")
            literal.SetStaticString(3, vbCrLf & "                                            </td>" & vbCrLf & "                                             <td style=""width: 5%;"">" & vbCrLf & "                                                ")
            literal.SetStaticString(4, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 8%;"">" & vbCrLf & "                                                ")
            literal.SetStaticString(5, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%;"">" & vbCrLf & "                                                 ")
            literal.SetStaticString(6, vbCrLf & "                                               " & vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%;"">" & vbCrLf & "                                               ")
            literal.SetStaticString(7, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 10%;"" title=""")
            literal.SetStaticString(8, """>" & vbCrLf & "                                                 <div class=""Trimchar"">" & vbCrLf & "                                        ")
            literal.SetStaticString(9, "</div>" & vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 8%;"" title=""")
            literal.SetStaticString(10, """>" & vbCrLf & "                                                 <div class=""Trimchar"">" & vbCrLf & "                                        ")
            literal.SetStaticString(11, "</div>" & vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 5%;text-align:right;padding-right:2%;"">" & vbCrLf & "                                               ")
            literal.SetStaticString(12, vbCrLf & "                                                    ")
            AddHandler literal.DataBinding, AddressOf BindPaidRowLiteral
            Return literal
        End Function

        Public Sub BindPaidRowLiteral(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
            Dim item As RepeaterItem = DirectCast(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, Convert.ToString(item.ItemIndex + 1, CultureInfo.CurrentCulture))
            literal.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("PU_NO"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(2, Convert.ToString(If(IsDBNull(item.DataItem("PUD_DATE")), "", New GenFunction().GetDateString(item.DataItem("PUD_DATE"), "dd/MM/yyyy")), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("PUC_BILLNO"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(4, Convert.ToString(If(IsDBNull(item.DataItem("PUD_BILLDATE")), "", New GenFunction().GetDateString(item.DataItem("PUD_BILLDATE"), "dd/MM/yyyy")), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(5, Convert.ToString(If(IsDBNull(item.DataItem("PUC_PAIDMARKDATE")), "", New GenFunction().GetDateString(item.DataItem("PUC_PAIDMARKDATE"), "dd/MM/yyyy")), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(6, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("USC_NAME"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(7, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("SUC_NAME"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(8, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("SUC_NAME"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(9, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("stname"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(10, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("stname"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(11, Convert.ToString(If(IsDBNull(item.DataItem("PUN_AMOUNT")), "", FormatNumber(item.DataItem("PUN_AMOUNT"), 2, , TriState.False)), CultureInfo.CurrentCulture))
        End Sub

        Private Function BuildPaidStatusLiteral() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(4, 3)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align:left;width:7%;"">" & vbCrLf & "                                                ")
            literal.SetStaticString(1, vbCrLf & "                                        </td>" & vbCrLf & "                                            " & vbCrLf & "                                              <td style=""width: 10%;"" title=""")
            literal.SetStaticString(2, """>" & vbCrLf & "                                                  " & vbCrLf & "                                         ")
            literal.SetStaticString(3, "        " & vbCrLf & "                                </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    </body>" & vbCrLf & "                                ")
            AddHandler literal.DataBinding, AddressOf BindPaidStatusLiteral
            Return literal
        End Function

        Public Sub BindPaidStatusLiteral(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
            Dim item As RepeaterItem = DirectCast(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("PAIDSTATUS"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(item.DataItem("PUC_PAIDREMARKS"), CultureInfo.CurrentCulture)))
            literal.SetDataBoundString(2, HttpUtility.HtmlEncode(Convert.ToString(IIf(IsDBNull(item.DataItem("PUC_PAIDREMARKS")), "", TrimString(item.DataItem("PUC_PAIDREMARKS"), 15) & "..."), CultureInfo.CurrentCulture)))
        End Sub

        Private Sub BuildPaidItemTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(BuildPaidRowLiteral())
            parser.AddParsedSubObject(BuildSlnoHidden())
            parser.AddParsedSubObject(BuildPaidStatusLiteral())
        End Sub

        Private Function BuildPaidRepeater() As Repeater
            Dim repeater As New Repeater()
            RptPaidGrn = repeater
            repeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildGrnHeaderTemplate))
            repeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildPaidItemTemplate))
            repeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildGrnFooterTemplate))
            repeater.ID = "RptPaidGrn"
            Return repeater
        End Function

        Private Function BuildPaidGrnDiv() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            DivPaidGrn = div
            div.TemplateControl = Me
            div.ID = "DivPaidGrn"
            div.Visible = False
            CType(div, IAttributeAccessor).SetAttribute("style", "height: 450px; width:100%;  overflow-y: scroll")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    " & vbCrLf & "                            <div class=""spacerdiv"">" & vbCrLf & "                            </div>" & vbCrLf & "                         "))
            parser.AddParsedSubObject(BuildPaidRepeater())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       " & vbCrLf & "                "))
            Return div
        End Function

        Private Function BuildPaidStatusLegendImage() As HtmlInputImage
            Dim image As New HtmlInputImage()
            imgpaidstatus = image
            CType(image, IAttributeAccessor).SetAttribute("type", "image")
            image.ID = "imgpaidstatus"
            image.Src = "~/img/ConfirmGreen.png"
            Return image
        End Function

        Private Function BuildImageStatusDiv() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divImgstatus = div
            div.TemplateControl = Me
            div.ID = "divImgstatus"
            CType(div, IAttributeAccessor).SetAttribute("style", "float:left; width:12%;")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl("<span>"))
            parser.AddParsedSubObject(BuildPaidStatusLegendImage())
            parser.AddParsedSubObject(New LiteralControl("</span> &nbsp;<span style=""    position: absolute; margin-top:.5%;"">-Partially Paid</span> "))
            Return div
        End Function

        Private Function BuildSaveButton() As HtmlInputButton
            Dim button As New HtmlInputButton()
            btnSave = button
            button.TemplateControl = Me
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btnSave"
            button.Value = "Save"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton BtnStyle")
            Return button
        End Function

        Private Function BuildPreviewButton() As HtmlInputButton
            Dim button As New HtmlInputButton()
            btnPreview = button
            button.TemplateControl = Me
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btnPreview"
            button.Value = "Paid List"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton BtnStyle")
            Return button
        End Function

        Private Function BuildCloseButton() As HtmlInputButton
            Dim button As New HtmlInputButton()
            btnClose = button
            button.TemplateControl = Me
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btnClose"
            button.Value = "Close"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton BtnStyle")
            Return button
        End Function

        Private Function BuildCancelButton() As HtmlInputButton
            Dim button As New HtmlInputButton()
            btnCancel = button
            button.TemplateControl = Me
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btnCancel"
            button.Visible = False
            button.Value = "Close"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton BtnStyle")
            Return button
        End Function

        Private Sub BuildContentTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(String.Join(vbCrLf, New String() {
                "",
                "        <div class=""EMRMainContent"" style=""margin-left:10px;"">",
                "            <div style=""float: left; width: 99.8%;"">",
                "                <div style=""width: 99.8%; vertical-align: top;"" class=""RecordBox"">",
                "                   <div style=""width: 100%"">",
                "                 ",
                "                          <div style=""float: left; width:80%"">",
                "                          <div style=""float: left; width: 64%; max-width: 1500px; background-position: 0px 0px;"">",
                "                               <div id=""hdrmsg"" style=""font-size:12px !important;padding-left:1%;"" class=""hdrmsg"">",
                "                                From : ",
                "                            </div>",
                "                           "})))
            parser.AddParsedSubObject(BuildFromDate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div style=""font-size:12px !important;padding-left:1%;"" class=""hdrmsg"">" & vbCrLf & "                                To </div>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(BuildToDate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                             <div id=""hdrmsg"" style=""font-size:12px !important;"" class=""hdrmsg"">" & vbCrLf & "                               Supplier</div>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildSupplierName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            parser.AddParsedSubObject(BuildSupplierNameHidden())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            parser.AddParsedSubObject(BuildSupplierCodeHidden())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  " & vbCrLf & "                     <div id=""hdrmsg"" style=""font-size:12px !important;"" class=""hdrmsg"">" & vbCrLf & "                                GRN No:</div>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(BuildGrnSearchText())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                               "))
            parser.AddParsedSubObject(BuildGrnSearchButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         " & vbCrLf & "                        " & vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "            <div class=""LGBorder"" style=""color: Black; width: 99.4%; margin-top: 5px; min-height: 475px;"">" & vbCrLf & "                "))
            parser.AddParsedSubObject(BuildGrnDiv())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                   "))
            parser.AddParsedSubObject(BuildPaidGrnDiv())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                " & vbCrLf & "                " & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildImageStatusDiv())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div style=""width: 80%; float:left; text-align:center;"">" & vbCrLf & "                        " & vbCrLf & "                        "))
            parser.AddParsedSubObject(BuildSaveButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         "))
            parser.AddParsedSubObject(BuildPreviewButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         "))
            parser.AddParsedSubObject(BuildCloseButton())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                          "))
            parser.AddParsedSubObject(BuildCancelButton())
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "                        " & vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "              "))
        End Sub

        Private Function BuildUpdatePanel() As UpdatePanel
            Dim panel As New UpdatePanel()
            UpdatePanel1 = panel
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildContentTemplate))
            panel.ID = "UpdatePanel1"
            Return panel
        End Function

        Private Function BuildForm() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""MainGRNdiv"">" & vbCrLf & "        "))
            parser.AddParsedSubObject(BuildScriptManager())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           "))
            parser.AddParsedSubObject(BuildLoadMessage())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(BuildUpdatePanel())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return form
        End Function

        Private Sub BuildControlTree(ByVal page As pharmacystore_grnpaymentmarking_aspx)
            InitializeCulture()
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            parser.AddParsedSubObject(BuildHead())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            parser.AddParsedSubObject(BuildForm())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return -1269171021
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
