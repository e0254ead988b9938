Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Public Class hk_cleaningrequisition_aspx
        Inherits Global.HK_CleaningRequisition
        Implements System.Web.SessionState.IRequiresSessionState

        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/HK/CleaningRequisition.aspx"
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Private Sub BuildMasterheadContent(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <script src=""../Script/ToggleScript.js"" type=""text/javascript""></script>" & vbCrLf & "    <link href=""../Script/dialog.css"" rel=""stylesheet"" type=""text/css"" />" & vbCrLf))
        End Sub

        Private Sub BuildProgressTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"">" & vbCrLf & "                    Processing.. Please Wait...</div>" & vbCrLf & "            "))
        End Sub

        Private Function BuildDivLoadMessage() As UpdateProgress
            Dim progress As New UpdateProgress()
            divLoadMessage = progress
            progress.TemplateControl = Me
            progress.ProgressTemplate = New CompiledTemplateBuilder(AddressOf BuildProgressTemplate)
            progress.ID = "divLoadMessage"
            Return progress
        End Function

        Private Function BuildHdnCentralHoParam() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnCentralHoParam = hidden
            hidden.TemplateControl = Me
            hidden.Attributes("type") = "hidden"
            hidden.ID = "hdnCentralHoParam"
            Return hidden
        End Function

        Private Function BuildBtnCounterChange() As HtmlInputText
            Dim input As New HtmlInputText()
            btnCounterChange = input
            input.TemplateControl = Me
            input.ID = "btnCounterChange"
            input.Attributes("style") = "display: none;"
            Return input
        End Function

        Private Function BuildBtnShow() As HtmlInputButton
            Dim button As New HtmlInputButton()
            btnShow = button
            button.TemplateControl = Me
            button.ID = "btnShow"
            button.Attributes("class") = "NewButton"
            button.Attributes("tabindex") = "3"
            button.Attributes("style") = "display:none;"
            button.Attributes("type") = "button"
            button.Value = "Show"
            Return button
        End Function

        Private Sub BuildHeaderTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                   <table id=""tblPendingRequest"">" & vbCrLf & "                                    <tr><th>#</th><th>Date</th><th>Requested By</th><th>Location</th><th>Priority</th><th>Reason</th><th>Remarks</th><th>Status</th><th></th></tr>" & vbCrLf & "                "))
        End Sub

        Private Function BuildRowNumberLiteral() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                    <body>" & vbCrLf & "                                        <tr id=""prtblrow"">" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
            literal.SetStaticString(1, "                                              " & vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align:left"">" & vbCrLf & "                                                ")
            AddHandler literal.DataBinding, AddressOf RowNumber_DataBinding
            Return literal
        End Function

        Public Sub RowNumber_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim item As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, Convert.ToString(item.ItemIndex + 1, CultureInfo.CurrentCulture))
        End Sub

        Private Function BuildLblReqDate() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblReqDate"
            AddHandler lbl.DataBinding, AddressOf LblReqDate_DataBinding
            Return lbl
        End Function

        Public Sub LblReqDate_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            lbl.Text = Me.DateNullCheck(item.DataItem("REQ_DATE"))
        End Sub

        Private Function BuildLblUserName() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblUserName"
            AddHandler lbl.DataBinding, AddressOf LblUserName_DataBinding
            Return lbl
        End Function

        Public Sub LblUserName_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            lbl.Text = Convert.ToString(item.DataItem("USC_NAME"), CultureInfo.CurrentCulture)
        End Sub

        Private Function BuildLblLocation() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblLocation"
            AddHandler lbl.DataBinding, AddressOf LblLocation_DataBinding
            Return lbl
        End Function

        Public Sub LblLocation_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            lbl.Text = Convert.ToString(item.DataItem("LOCATIONTOCLEAN"), CultureInfo.CurrentCulture)
        End Sub

        Private Function BuildLblPriority() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblPriority"
            AddHandler lbl.DataBinding, AddressOf LblPriority_DataBinding
            Return lbl
        End Function

        Public Sub LblPriority_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            lbl.Text = Convert.ToString(item.DataItem("PRIORITY"), CultureInfo.CurrentCulture)
        End Sub

        Private Function BuildLblReason() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblReason"
            AddHandler lbl.DataBinding, AddressOf LblReason_DataBinding
            Return lbl
        End Function

        Public Sub LblReason_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            lbl.Text = Convert.ToString(item.DataItem("REQ_REASON"), CultureInfo.CurrentCulture)
        End Sub

        Private Function BuildLblRemarks() As Label
            Dim lbl As New Label()
            lbl.TemplateControl = Me
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "lblRemarks"
            AddHandler lbl.DataBinding, AddressOf LblRemarks_DataBinding
            Return lbl
        End Function

        Public Sub LblRemarks_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim item As RepeaterItem = CType(lbl.BindingContainer, RepeaterItem)
            lbl.Text = Convert.ToString(item.DataItem("REQ_REMARKS"), CultureInfo.CurrentCulture)
        End Sub

        Private Function BuildStatusLiteral() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(12, 11)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align:left"">" & vbCrLf & "                                                <div id=""divNotRdy"" title=""Not Ready"" style='")
            literal.SetStaticString(1, "'>" & vbCrLf & "                                                     <img src=""../img/NotReady.png"" width=""20px""/>" & vbCrLf & "                                                </div>" & vbCrLf & "                                                <div id=""divFumigation"" title=""Fumigation""  style='")
            literal.SetStaticString(2, "'>" & vbCrLf & "                                                   <img src=""../img/Fumigation.png""  width=""20px"" />" & vbCrLf & "                                                </div>" & vbCrLf & "                                                <div id=""divRenovarion"" title=""Renovation"" style='")
            literal.SetStaticString(3, "'>" & vbCrLf & "                                                    <img src=""../img/Renovation.png""  width=""20px"" />" & vbCrLf & "                                                </div>" & vbCrLf & "                                                <div id=""divRequested"" title=""Requested"" style='")
            literal.SetStaticString(4, "'>" & vbCrLf & "                                                    <img src=""../img/Request.png""  width=""20px"" />" & vbCrLf & "                                                </div>" & vbCrLf & "                                                <div id=""divFogging"" title=""Fogging"" style='")
            literal.SetStaticString(5, "'>" & vbCrLf & "                                                    <img src=""../img/Fogging.png""  width=""20px"" />" & vbCrLf & "                                                </div>" & vbCrLf & "                                                <div id=""divMaintenence"" title=""Maintenence"" style='")
            literal.SetStaticString(6, "'>" & vbCrLf & "                                                    <img src=""../img/Maintenance.png""  width=""20px"" />" & vbCrLf & "                                                </div>" & vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align:center"">" & vbCrLf & vbCrLf & "                                                <button data-date='")
            literal.SetStaticString(7, "'" & vbCrLf & "                                                    data-time='")
            literal.SetStaticString(8, "'" & vbCrLf & "                                                    style=""margin-top: 2px;margin-left: 24px; height: 24px;"" title=""Compltetion Of Pending Request""" & vbCrLf & "                                                    class=""NewButton PButton"" id=""btnCleaned"" autofocus>" & vbCrLf & "                                                    Cleaned</button>" & vbCrLf & "                                                <button data-date='")
            literal.SetStaticString(9, "'" & vbCrLf & "                                                    data-time='")
            literal.SetStaticString(10, "'" & vbCrLf & "                                                    style=""margin-top: 2px;margin-left: 5px; height: 24px;"" title=""Hold Request"" ")
            literal.SetStaticString(11, vbCrLf & "                                                    class=""NewButton HButton"" id=""btnHold"" autofocus>" & vbCrLf & "                                                    Hold</button>" & vbCrLf & "                                                ")
            AddHandler literal.DataBinding, AddressOf StatusLiteral_DataBinding
            Return literal
        End Function

        Public Sub StatusLiteral_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim item As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            literal.SetDataBoundString(0, Convert.ToString(IIf(item.DataItem("CURRENTSTATUS") = "N", "display:block;cursor: pointer", "display:none;cursor: pointer"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(1, Convert.ToString(IIf(item.DataItem("CURRENTSTATUS") = "F", "display:block;cursor: pointer", "display:none;cursor: pointer"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(2, Convert.ToString(IIf(item.DataItem("CURRENTSTATUS") = "E", "display:block;cursor: pointer", "display:none;cursor: pointer"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(3, Convert.ToString(IIf(item.DataItem("CURRENTSTATUS") = "R", "display:block;cursor: pointer", "display:none;cursor: pointer"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(4, Convert.ToString(IIf(item.DataItem("CURRENTSTATUS") = "G", "display:block;cursor: pointer", "display:none;cursor: pointer"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(5, Convert.ToString(IIf(item.DataItem("CURRENTSTATUS") = "I", "display:block;cursor: pointer", "display:none;cursor: pointer"), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(6, Me.DateNullCheck(item.DataItem("reqdatestatus")))
            literal.SetDataBoundString(7, If(IsDBNull(item.DataItem("reqdatestatus")), "", Convert.ToDateTime(item.DataItem("reqdatestatus").addMinutes(1)).ToString("hh:mm tt", CultureInfo.InvariantCulture)))
            literal.SetDataBoundString(8, Me.DateNullCheck(item.DataItem("reqdatestatus")))
            literal.SetDataBoundString(9, If(IsDBNull(item.DataItem("reqdatestatus")), "", Convert.ToDateTime(item.DataItem("reqdatestatus").addMinutes(1)).ToString("hh:mm tt", CultureInfo.InvariantCulture)))
            literal.SetDataBoundString(10, Convert.ToString(IIf(item.DataItem("Status").ToString() = "Hold", "disabled='disabled'", ""), CultureInfo.CurrentCulture))
        End Sub

        Private Function BuildHidReqNo() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.Attributes("type") = "hidden"
            hidden.ID = "hidReqNo"
            AddHandler hidden.DataBinding, AddressOf HidReqNo_DataBinding
            Return hidden
        End Function

        Public Sub HidReqNo_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("REQ_NO"), CultureInfo.CurrentCulture)
        End Sub

        Private Function BuildHidClPlace() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.Attributes("type") = "hidden"
            hidden.ID = "hidClPlace"
            AddHandler hidden.DataBinding, AddressOf HidClPlace_DataBinding
            Return hidden
        End Function

        Public Sub HidClPlace_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("CLPLACE"), CultureInfo.CurrentCulture)
        End Sub

        Private Function BuildHidLocationBed() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            hidden.Attributes("type") = "hidden"
            hidden.ID = "hidLocationBed"
            AddHandler hidden.DataBinding, AddressOf HidLocationBed_DataBinding
            Return hidden
        End Function

        Public Sub HidLocationBed_DataBinding(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim item As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(item.DataItem("Locno"), CultureInfo.CurrentCulture)
        End Sub

        Private Sub BuildItemTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(BuildRowNumberLiteral())
            parser.AddParsedSubObject(BuildLblReqDate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align:left"">" & vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildLblUserName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align:left"">" & vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildLblLocation())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align:left"">" & vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildLblPriority())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align:left"">" & vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildLblReason())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""text-align:left"">" & vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildLblRemarks())
            parser.AddParsedSubObject(BuildStatusLiteral())
            parser.AddParsedSubObject(BuildHidReqNo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildHidClPlace())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildHidLocationBed())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    </body>" & vbCrLf & "                                "))
        End Sub

        Private Sub BuildFooterTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </table>" & vbCrLf & "                                "))
        End Sub

        Private Function BuildRptPendingRequest() As Repeater
            Dim rpt As New Repeater()
            rptPendingRequest = rpt
            rpt.TemplateControl = Me
            rpt.HeaderTemplate = New CompiledTemplateBuilder(AddressOf BuildHeaderTemplate)
            rpt.ItemTemplate = New CompiledTemplateBuilder(AddressOf BuildItemTemplate)
            rpt.FooterTemplate = New CompiledTemplateBuilder(AddressOf BuildFooterTemplate)
            rpt.ID = "rptPendingRequest"
            Return rpt
        End Function

        Private Function BuildTitile() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            titile = div
            div.TemplateControl = Me
            div.Attributes("class") = "TitleDisplay"
            div.ID = "titile"
            div.Attributes("style") = "position:initial;margin-top: -2.1%; width: 100%; height:18px; margin-left: -3%;"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           Cleaning Requisition" & vbCrLf & "            <div id=""DivRightCloseButton"">" & vbCrLf & "                <img src=""../Img/whiteclose.png"" id=""btnDialogClose"" style=""margin-left: -3px; position:absolute;"" title=""Close"">" & vbCrLf & "            </div>" & vbCrLf & "        "))
            Return div
        End Function

        Private Function BuildTxtCleanedBy() As HtmlInputText
            Dim input As New HtmlInputText()
            txtCleanedBy = input
            input.TemplateControl = Me
            input.Attributes("type") = "text"
            input.MaxLength = 65
            input.ID = "txtCleanedBy"
            input.Attributes("class") = "Mandatory"
            input.Attributes("title") = "Remarks"
            input.Attributes("placeholder") = "Remarks"
            input.Name = "txtCleanedBy"
            input.Attributes("style") = "width: 100%;"
            Return input
        End Function

        Private Function BuildTxtEmpId() As HtmlInputText
            Dim input As New HtmlInputText()
            txtEmpId = input
            input.TemplateControl = Me
            input.Attributes("type") = "text"
            input.ID = "txtEmpId"
            input.MaxLength = 100
            input.Attributes("title") = "Employee Name"
            input.Attributes("placeholder") = "Employee Name"
            input.Name = "txtEmpId"
            input.Attributes("class") = "Mandatory"
            input.Attributes("style") = "width: 100%;"
            Return input
        End Function

        Private Function BuildHidEmployee() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidEmployee = hidden
            hidden.TemplateControl = Me
            hidden.Attributes("type") = "hidden"
            hidden.ID = "hidEmployee"
            Return hidden
        End Function

        Private Function BuildTxtCleanedTime() As HtmlInputText
            Dim input As New HtmlInputText()
            txtCleanedTime = input
            input.TemplateControl = Me
            input.Attributes("type") = "text"
            input.ID = "txtCleanedTime"
            input.Attributes("readonly") = "readonly"
            input.Attributes("onkeypress") = "numSlashOnly();"
            input.Attributes("class") = "Mandatory"
            input.Attributes("title") = "Completed Time"
            input.Attributes("placeholder") = "Completed Time"
            input.Name = "txtCleanedTime"
            input.Attributes("style") = "width: 100%"
            Return input
        End Function

        Private Function BuildLablreqno() As HtmlGenericControl
            Dim lbl As New HtmlGenericControl("label")
            lablreqno = lbl
            lbl.TemplateControl = Me
            lbl.ID = "lablreqno"
            lbl.Attributes("style") = "font-weight: bold; color:black;width:100%;"
            Dim parser As IParserAccessor = lbl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return lbl
        End Function

        Private Function BuildHdnreqno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnreqno = hidden
            hidden.TemplateControl = Me
            hidden.Attributes("type") = "hidden"
            hidden.ID = "hdnreqno"
            Return hidden
        End Function

        Private Function BuildBtnSave() As Button
            Dim btn As New Button()
            btnSave = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btnSave"
            btn.Attributes("class") = "NewButton"
            btn.Attributes("Style") = "width: 70px;"
            btn.Text = "Save"
            btn.UseSubmitBehavior = False
            Return btn
        End Function

        Private Function BuildHidClPlaceMain() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidClPlaceMain = hidden
            hidden.TemplateControl = Me
            hidden.Attributes("type") = "hidden"
            hidden.ID = "hidClPlaceMain"
            Return hidden
        End Function

        Private Function BuildHidClPlNoMain() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidClPlNoMain = hidden
            hidden.TemplateControl = Me
            hidden.Attributes("type") = "hidden"
            hidden.ID = "hidClPlNoMain"
            Return hidden
        End Function

        Private Function BuildDiv2() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div2 = div
            div.TemplateControl = Me
            div.Attributes("class") = "TitleDisplay"
            div.ID = "Div2"
            div.Attributes("style") = "position:initial;margin-top: -2.1%; width: 100%; height:18px; margin-left: -3%;"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        Hold Request" & vbCrLf & "            <div id=""Div1"">" & vbCrLf & "                <img src=""../Img/whiteclose.png"" id=""Img1"" style=""margin-left: -3px; position:absolute;"" title=""Close"">" & vbCrLf & "            </div>" & vbCrLf & "        "))
            Return div
        End Function

        Private Function BuildTxtHoldRemarks() As HtmlTextArea
            Dim area As New HtmlTextArea()
            txtHoldRemarks = area
            area.TemplateControl = Me
            area.ID = "txtHoldRemarks"
            area.Attributes("class") = " Mandatory"
            area.Attributes("placeholder") = ""
            area.Rows = 10
            area.Attributes("maxlength") = "500"
            area.Attributes("style") = "margin: 1px; width: 90%;height:32px;"
            Return area
        End Function

        Private Function BuildTxtHoldEmployee() As HtmlInputText
            Dim input As New HtmlInputText()
            txtHoldEmployee = input
            input.TemplateControl = Me
            input.Attributes("type") = "text"
            input.ID = "txtHoldEmployee"
            input.MaxLength = 100
            input.Attributes("title") = "Employee Name"
            input.Attributes("placeholder") = "Employee Name"
            input.Name = "txtHoldEmployee"
            input.Attributes("class") = "Mandatory"
            input.Attributes("style") = "margin: 1px;width: 90%;"
            Return input
        End Function

        Private Function BuildLblHolreqno() As HtmlGenericControl
            Dim lbl As New HtmlGenericControl("label")
            lblHolreqno = lbl
            lbl.TemplateControl = Me
            lbl.ID = "lblHolreqno"
            lbl.Attributes("style") = "font-weight: bold; color:black;width:100%;"
            Dim parser As IParserAccessor = lbl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return lbl
        End Function

        Private Function BuildHdnHoldReqNo() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnHoldReqNo = hidden
            hidden.TemplateControl = Me
            hidden.Attributes("type") = "hidden"
            hidden.ID = "hdnHoldReqNo"
            Return hidden
        End Function

        Private Function BuildBtnHoldSave() As Button
            Dim btn As New Button()
            btnHoldSave = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btnHoldSave"
            btn.Attributes("class") = "NewButton"
            btn.Attributes("Style") = "width: 70px;"
            btn.Text = "Save"
            btn.UseSubmitBehavior = False
            Return btn
        End Function

        Private Function BuildHidHoldPlaceMain() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidHoldPlaceMain = hidden
            hidden.TemplateControl = Me
            hidden.Attributes("type") = "hidden"
            hidden.ID = "hidHoldPlaceMain"
            Return hidden
        End Function

        Private Function BuildHidHoldPlNoMain() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidHoldPlNoMain = hidden
            hidden.TemplateControl = Me
            hidden.Attributes("type") = "hidden"
            hidden.ID = "hidHoldPlNoMain"
            Return hidden
        End Function

        Private Function BuildCloseBTN() As Button
            Dim btn As New Button()
            CloseBTN = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.CssClass = "hide"
            btn.ID = "CloseBTN"
            btn.Text = "Close"
            Return btn
        End Function

        Private Function BuildDivRequested() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divRequested = div
            div.TemplateControl = Me
            div.Attributes("class") = "SummaryCount Request_c"
            div.ID = "divRequested"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        0" & vbCrLf & "                    "))
            Return div
        End Function

        Private Function BuildRadRequested() As RadioButton
            Dim rad As New RadioButton()
            radRequested = rad
            rad.TemplateControl = Me
            rad.ApplyStyleSheetSkin(Me)
            rad.GroupName = "Summery"
            rad.ID = "radRequested"
            rad.Attributes("Style") = "display: none;"
            Return rad
        End Function

        Private Function BuildDivNotReady() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divNotReady = div
            div.TemplateControl = Me
            div.Attributes("class") = "SummaryCount NotReady_c"
            div.ID = "divNotReady"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        0" & vbCrLf & "                    "))
            Return div
        End Function

        Private Function BuildRadNotReady() As RadioButton
            Dim rad As New RadioButton()
            radNotReady = rad
            rad.TemplateControl = Me
            rad.ApplyStyleSheetSkin(Me)
            rad.GroupName = "Summery"
            rad.ID = "radNotReady"
            rad.Attributes("Style") = "display: none;"
            Return rad
        End Function

        Private Function BuildDivFumigation() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divFumigation = div
            div.TemplateControl = Me
            div.Attributes("class") = "SummaryCount Fumigation_c"
            div.ID = "divFumigation"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        0" & vbCrLf & "                    "))
            Return div
        End Function

        Private Function BuildRadFumigation() As RadioButton
            Dim rad As New RadioButton()
            radFumigation = rad
            rad.TemplateControl = Me
            rad.ApplyStyleSheetSkin(Me)
            rad.GroupName = "Summery"
            rad.ID = "radFumigation"
            rad.Attributes("Style") = "display: none;"
            Return rad
        End Function

        Private Function BuildDivRenovation() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divRenovation = div
            div.TemplateControl = Me
            div.Attributes("class") = "SummaryCount Renovation_c"
            div.ID = "divRenovation"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        0" & vbCrLf & "                    "))
            Return div
        End Function

        Private Function BuildRadRenovation() As RadioButton
            Dim rad As New RadioButton()
            radRenovation = rad
            rad.TemplateControl = Me
            rad.ApplyStyleSheetSkin(Me)
            rad.GroupName = "Summery"
            rad.ID = "radRenovation"
            rad.Attributes("Style") = "display: none;"
            Return rad
        End Function

        Private Function BuildDivFogging() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divFogging = div
            div.TemplateControl = Me
            div.Attributes("class") = "SummaryCount Fogging_c"
            div.ID = "divFogging"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        0" & vbCrLf & "                    "))
            Return div
        End Function

        Private Function BuildRadFogging() As RadioButton
            Dim rad As New RadioButton()
            radFogging = rad
            rad.TemplateControl = Me
            rad.ApplyStyleSheetSkin(Me)
            rad.GroupName = "Summery"
            rad.ID = "radFogging"
            rad.Attributes("Style") = "display: none;"
            Return rad
        End Function

        Private Function BuildDivMaintenance() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divMaintenance = div
            div.TemplateControl = Me
            div.Attributes("class") = "SummaryCount Maintenance_c"
            div.ID = "divMaintenance"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        0" & vbCrLf & "                    "))
            Return div
        End Function

        Private Function BuildRadMaintenance() As RadioButton
            Dim rad As New RadioButton()
            radMaintenance = rad
            rad.TemplateControl = Me
            rad.ApplyStyleSheetSkin(Me)
            rad.GroupName = "Summery"
            rad.ID = "radMaintenance"
            rad.Attributes("Style") = "display: none;"
            Return rad
        End Function

        Private Function BuildDivtotal() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divtotal = div
            div.TemplateControl = Me
            div.Attributes("class") = "SummaryCount Total"
            div.ID = "divtotal"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        0" & vbCrLf & "                    "))
            Return div
        End Function

        Private Function BuildRadTotal() As RadioButton
            Dim rad As New RadioButton()
            radTotal = rad
            rad.TemplateControl = Me
            rad.ApplyStyleSheetSkin(Me)
            rad.GroupName = "Summery"
            rad.ID = "radTotal"
            rad.Checked = True
            rad.Attributes("Style") = "display: none;"
            Return rad
        End Function

        Private Function BuildDivLegendBars() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            DivLegendBars = div
            div.TemplateControl = Me
            div.ID = "DivLegendBars"
            div.Attributes("class") = "LGBorder LGShadow"
            div.Attributes("style") = "height: 8px;position: fixed;bottom: 0px;left: -20px;background-color: #f1f1f1;width: 100%;padding: 18px;text-align: right;"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div style=""float: right;"">" & vbCrLf & "                </div>" & vbCrLf & "                <div style=""float: left; width: 50ch;"">" & vbCrLf & "                </div>" & vbCrLf & "            "))
            Return div
        End Function

        Private Sub BuildPanelContent(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "               "))
            parser.AddParsedSubObject(BuildDivLoadMessage())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(BuildHdnCentralHoParam())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(BuildBtnCounterChange())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           " & vbCrLf & "            "))
            parser.AddParsedSubObject(BuildBtnShow())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(BuildRptPendingRequest())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(BuildTitile())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""clear"">" & vbCrLf & "            <div class=""control"" title=""Remarks"" style=""width: 10%"">" & vbCrLf & "                            <span>Cleaned By</span>" & vbCrLf & "                        </div>" & vbCrLf & "                          <div class=""control ""  style=""width:50%"">" & vbCrLf & "                                    "))
            parser.AddParsedSubObject(BuildTxtCleanedBy())
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                        </div>" & vbCrLf & "           <div class=""control"" title=""Employee Name"" style=""width: 15%;"">" & vbCrLf & "                            <span class=""Field"">Employee</span>" & vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""control "" style=""width: 25%;"">" & vbCrLf & "                                    "))
            parser.AddParsedSubObject(BuildTxtEmpId())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            parser.AddParsedSubObject(BuildHidEmployee())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "             </div>" & vbCrLf & "              <div class=""clear"">" & vbCrLf & "            <div class=""control"" title=""Completed Time"" style=""width: 10%"">" & vbCrLf & "                            <span>Time</span>" & vbCrLf & "                        </div>" & vbCrLf & "                          <div class=""control ""  style=""width:35%"">" & vbCrLf & "                                    "))
            parser.AddParsedSubObject(BuildTxtCleanedTime())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "             <div class=""control"" title=""Employee Name"" style=""width: 15%;"">" & vbCrLf & "                            <span class=""Field"">Requisition No.</span>" & vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""control "" style=""width: 25%;"">" & vbCrLf & "                           "))
            parser.AddParsedSubObject(BuildLablreqno())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            parser.AddParsedSubObject(BuildHdnreqno())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "              </div>" & vbCrLf & "               "))
            parser.AddParsedSubObject(BuildBtnSave())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            parser.AddParsedSubObject(BuildHidClPlaceMain())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            parser.AddParsedSubObject(BuildHidClPlNoMain())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(BuildDiv2())
            parser.AddParsedSubObject(New LiteralControl("   " & vbCrLf & "          <div class=""clear"">" & vbCrLf & "            <div class=""control"" title=""Remarks"" style=""width: 10%"">" & vbCrLf & "                            <span>Remarks</span>" & vbCrLf & "                        </div>" & vbCrLf & "                          <div class=""control ""  style=""width: 50%;"">" & vbCrLf & "                              "))
            parser.AddParsedSubObject(BuildTxtHoldRemarks())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "              <div class=""control"" title=""Employee Name"" style=""width: 15%;"">" & vbCrLf & "                            <span class=""Field"">Employee</span>" & vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""control "" style=""width: 25%;"">" & vbCrLf & "                                    "))
            parser.AddParsedSubObject(BuildTxtHoldEmployee())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "             </div>" & vbCrLf & "              <div class=""clear"">" & vbCrLf & "            <div class=""control"" title=""Hold Until"" style=""width: 10%"">" & vbCrLf & "                            <span class=""Field"">Hold Until</span>" & vbCrLf & "                        </div>" & vbCrLf & "                          <div class=""control"" style=""width: 35%;"">" & vbCrLf & "                                      <div class=""control"" style=""width: 35%;"">" & vbCrLf & "                                 <div class=""div-container"">" & vbCrLf & "                                     " & vbCrLf & "                                      "))
            parser.AddParsedSubObject(BuildLblHolreqno())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            parser.AddParsedSubObject(BuildHdnHoldReqNo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                          </div>" & vbCrLf & "                                      </div>" & vbCrLf & "                        </div>" & vbCrLf & "                     " & vbCrLf & "              </div>" & vbCrLf & "               "))
            parser.AddParsedSubObject(BuildBtnHoldSave())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            parser.AddParsedSubObject(BuildHidHoldPlaceMain())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            parser.AddParsedSubObject(BuildHidHoldPlNoMain())
            parser.AddParsedSubObject(New LiteralControl("     " & vbCrLf & "            "))
            parser.AddParsedSubObject(BuildCloseBTN())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div id=""DivPieRight"" class=""MainSummary"" style=""cursor: pointer;"">" & vbCrLf & "                <div class=""SummaryMain Active""  style=""cursor: pointer;"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildDivRequested())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class='SummaryNote Request_c'>" & vbCrLf & "                        Requested" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildRadRequested())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "                <div class='SummaryMain' style=""cursor: pointer;"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildDivNotReady())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class='SummaryNote NotReady_c'>" & vbCrLf & "                        Not Ready" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildRadNotReady())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "                <div class='SummaryMain' style=""cursor: pointer;"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildDivFumigation())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class='SummaryNote Fumigation_c'>" & vbCrLf & "                        Fumigation" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildRadFumigation())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "                <div class='SummaryMain' style=""cursor: pointer;"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildDivRenovation())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class='SummaryNote Renovation_c'>" & vbCrLf & "                        Renovation" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildRadRenovation())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "                <div class='SummaryMain' style=""cursor: pointer;"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildDivFogging())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class='SummaryNote Fogging_c'>" & vbCrLf & "                        Fogging" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildRadFogging())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "                <div class='SummaryMain' style=""cursor: pointer;"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildDivMaintenance())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class='SummaryNote Maintenance_c'>" & vbCrLf & "                        Maintenance" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildRadMaintenance())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "                <div id=""DivTot"" class='SummaryMain' style=""cursor: pointer;"">" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildDivtotal())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class='SummaryNote Total'>" & vbCrLf & "                        <b class='DocName'>Total Requests</b>" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            parser.AddParsedSubObject(BuildRadTotal())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "            "))
            parser.AddParsedSubObject(BuildDivLegendBars())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        End Sub

        Private Function BuildUpdatepanel1() As UpdatePanel
            Dim panel As New UpdatePanel()
            Updatepanel1 = panel
            panel.TemplateControl = Me
            panel.ContentTemplate = New CompiledTemplateBuilder(AddressOf BuildPanelContent)
            panel.ID = "Updatepanel1"
            Return panel
        End Function

        Private Sub BuildDoctorContent(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(BuildUpdatepanel1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        Private Sub BuildControlTree(ByVal page As hk_cleaningrequisition_aspx)
            page.Title = ""
            page.MasterPageFile = "~/HK/HouseKeepingHome.master"
            InitializeCulture()
            AddContentTemplate("Masterhead", New CompiledTemplateBuilder(AddressOf BuildMasterheadContent))
            AddContentTemplate("DoctorContentPlaceHolder", New CompiledTemplateBuilder(AddressOf BuildDoctorContent))
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            Request.ValidateInput()
        End Sub
    End Class
End Namespace
