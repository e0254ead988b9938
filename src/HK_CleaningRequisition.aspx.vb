Imports System.Web.Script.Serialization
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Math
Imports System.Data.OleDb
Imports System.Text

Public Class HK_CleaningRequisition
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents on these control fields is what allows the Handles clauses below to attach
    ''' handlers to the controls' events.
    ''' </summary>
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    Protected WithEvents hdnCentralHoParam As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnCounterChange As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnShow As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents rptPendingRequest As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents titile As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtCleanedBy As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtEmpId As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidEmployee As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtCleanedTime As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents lablreqno As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hdnreqno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents hidClPlaceMain As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidClPlNoMain As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Div2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtHoldRemarks As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtHoldEmployee As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents lblHolreqno As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hdnHoldReqNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHoldSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents hidHoldPlaceMain As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidHoldPlNoMain As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CloseBTN As Global.System.Web.UI.WebControls.Button
    Protected WithEvents divRequested As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents radRequested As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents divNotReady As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents radNotReady As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents divFumigation As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents radFumigation As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents divRenovation As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents radRenovation As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents divFogging As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents radFogging As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents divMaintenance As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents radMaintenance As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents divtotal As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents radTotal As Global.System.Web.UI.WebControls.RadioButton
    Protected WithEvents DivLegendBars As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Updatepanel1 As Global.System.Web.UI.UpdatePanel

    ''' <summary>
    ''' One helper per page instance, used by every instance handler for script registration,
    ''' logging, date parsing and the session check; the Shared GetSaved cannot reach it and creates
    ''' its own.
    ''' </summary>
    Dim _genFun As New GenFunction

    ''' <summary>
    ''' Runs before any control event handler on each request, so on a postback the list is bound
    ''' here from the currently posted radio selection and may be bound again by a handler after it
    ''' changes data.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' These hide scripts are registered on every request, not only the first load.
            _genFun.RunScript(Me, "$('#lblShowEmp').css('display', 'none');", True)
            _genFun.RunScript(Me, "$('#cmbNursingStation').css('display','none');", True)
            _genFun.RunScript(Me, "$('#lblNS').css('display','none');", True)
            _genFun.RunScript(Me, "$('#chkShowEmployee').css('display','none');", True)

            ' The parameter lookup runs only on the first load, while FillRepeater runs on both
            ' the first load and postbacks.
            If Not IsPostBack Then
                Dim HousekeepingData As New DataTable
                Dim HousekeepingBLL As New HouseKeepingBLL
                HousekeepingData = HousekeepingBLL.GetParamInfo(CStr(Session("HoCode")))
                ' With no parameter row, OutletCode keeps whatever the session already held. A
                ' DBNull default outlet is stored as an empty string so later string use of the
                ' session value does not meet DBNull.
                If HousekeepingData.Rows.Count > 0 Then
                    If IsDBNull(HousekeepingData.Rows(0).Item("HKC_DEFAULTOUTLET")) = False Then
                        Session("OutletCode") = HousekeepingData.Rows(0).Item("HKC_DEFAULTOUTLET")
                    Else
                        Session("OutletCode") = ""
                    End If
                End If
                FillRepeater()
            Else
                FillRepeater()
            End If
            _genFun.RunScript(Me, "$('#divLeftMenu').css('display','none');", True)
            _genFun.RunScript(Me, "SetDatatable();", False)
            ' This call sits inside the Try after the data work, so an exception in the parameter
            ' lookup skips the session check and is only logged. FillRepeater catches its own
            ' errors and never stops it.
            _genFun.CheckSession()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Fetches pending and held requests through the BLL using a condition fragment that begins
    ''' with AND. It narrows the rows in memory to the status of the checked radio button, sorts and
    ''' binds them to the repeater, and sets each count badge from the full fetched table.
    ''' </summary>
    Private Sub FillRepeater()
        Dim PendRq As DataTable
        Dim _hskCleaningBll As New HouseKeepingBLL
        PendRq = New DataTable

        Try
            ' Only statuses P and H are fetched. Completing a request sends status C (see
            ' btnSave_Click), which no longer matches this condition, while Hold sends H, which
            ' still does.
            PendRq = _hskCleaningBll.RetriveCleaningRequest("AND   HK_CLEANING.REQ_STATUS in ('P','H')")
            If IsNothing(PendRq) = False And PendRq.Rows.Count > 0 Then
                Dim builder As New StringBuilder
                ' Radio buttons are tested in this order and only the first checked one applies,
                ' each adding SummaryActive to its own badge. With none checked the filter stays
                ' empty and the Total badge is marked active instead.
                If radNotReady.Checked = True Then
                    If builder.Length > 0 Then
                        builder.Append(" and CURRENTSTATUS='N'")
                    Else
                        builder.Append("CURRENTSTATUS='N'")
                    End If
                    _genFun.RunScript(Me, "$('.NotReady_c').addClass('SummaryActive');", True)
                ElseIf radFumigation.Checked = True Then
                    If builder.Length > 0 Then
                        builder.Append("and CURRENTSTATUS='F'")
                    Else
                        builder.Append("CURRENTSTATUS='F'")
                    End If
                    _genFun.RunScript(Me, "$('.Fumigation_c').addClass('SummaryActive');", True)
                ElseIf radRenovation.Checked = True Then
                    If builder.Length > 0 Then
                        builder.Append("and CURRENTSTATUS='E'")
                    Else
                        builder.Append("CURRENTSTATUS='E' ")
                    End If
                    _genFun.RunScript(Me, "$('.Renovation_c').addClass('SummaryActive');", True)
                ElseIf radRequested.Checked = True Then
                    If builder.Length > 0 Then
                        builder.Append("and CURRENTSTATUS='R'")
                    Else
                        builder.Append("CURRENTSTATUS='R'")
                    End If
                    _genFun.RunScript(Me, "$('.Request_c').addClass('SummaryActive');", True)
                ElseIf radFogging.Checked = True Then
                    If builder.Length > 0 Then
                        builder.Append("and CURRENTSTATUS='G'")
                    Else
                        builder.Append("CURRENTSTATUS='G'")
                    End If
                    _genFun.RunScript(Me, "$('.Fogging_c').addClass('SummaryActive');", True)
                ElseIf radMaintenance.Checked = True Then
                    If builder.Length > 0 Then
                        builder.Append("and CURRENTSTATUS='I'")
                    Else
                        builder.Append("CURRENTSTATUS='I'")
                    End If
                    _genFun.RunScript(Me, "$('.Maintenance_c').addClass('SummaryActive');", True)
                Else
                    _genFun.RunScript(Me, "$('.Total').addClass('SummaryActive');", True)
                End If
                ' DataTable.Select with an empty filter returns every row. The sort puts lower
                ' PRIORITY values first and, within one priority, the newest REQ_DATE first.
                ' Example: with radFogging checked the filter is CURRENTSTATUS='G', so of rows
                ' with statuses N, G, G only the two G rows are bound.
                rptPendingRequest.DataSource = PendRq.Select(builder.ToString, "PRIORITY,REQ_DATE DESC")
                rptPendingRequest.DataBind()
            Else
                ' An empty table is bound as is, so the repeater renders no items.
                rptPendingRequest.DataSource = PendRq
                rptPendingRequest.DataBind()
            End If
            ' The badges count the whole fetched table, not the filtered rows, so they keep
            ' showing every category while the list shows one. Example: 3 N rows and 2 F rows with
            ' Fumigation selected bind 2 rows, the badges read 3 and 2, and the total is 5. The
            ' total also counts rows whose status is none of the six letters. If PendRq is
            ' Nothing, these lines throw and the catch reports the load failure.
            divNotReady.InnerText = CStr(PendRq.Select("CURRENTSTATUS='N'").Count())
            divFumigation.InnerText = CStr(PendRq.Select("CURRENTSTATUS='F'").Count())
            divRenovation.InnerText = CStr(PendRq.Select("CURRENTSTATUS='E'").Count())
            divRequested.InnerText = CStr(PendRq.Select("CURRENTSTATUS='R'").Count())
            divFogging.InnerText = CStr(PendRq.Select("CURRENTSTATUS='G'").Count())
            divMaintenance.InnerText = CStr(PendRq.Select("CURRENTSTATUS='I'").Count())
            divtotal.InnerText = CStr(PendRq.Rows.Count)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "showerror('Error','Failed to load list ');", True)
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' The handler has no body, but the postback it causes still runs Page_Load, which rebinds the
    ''' list and counts.
    ''' </summary>
    Protected Sub CloseBTN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseBTN.Click


    End Sub

    Protected Sub rptPendingRequest_ItemDataBound(ByVal sender As Object, ByVal e As RepeaterItemEventArgs) Handles rptPendingRequest.ItemDataBound
    End Sub

    ''' <summary>
    ''' ServerChange fires on a postback when the posted value differs from the control's previous
    ''' value. Here it only rebuilds the list and badges, which makes this input a client-side
    ''' trigger for a refresh.
    ''' </summary>
    Protected Sub btnCounterChange_ServerChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCounterChange.ServerChange
        FillRepeater()
    End Sub

    ''' <summary>
    ''' Returns an empty string for DBNull and otherwise formats the value as day/month/year. A
    ''' non-null value that CDate cannot convert throws, because this function has no Try.
    ''' </summary>
    Protected Function DateNullCheck(ByVal ObjDate As Object) As String
        If IsDBNull(ObjDate) Then
            Return ""
        End If
        Return _genFun.GetDateString(CDate(ObjDate), "dd/MM/yyyy")
    End Function
    ''' <summary>
    ''' Explicit refresh that rebinds using the radio selection posted with this click.
    ''' </summary>
    Protected Sub btnShow_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShow.ServerClick
        FillRepeater()
    End Sub
    ''' <summary>
    ''' Marks the request held in hdnreqno as complete. Each validation failure registers a warning
    ''' plus datepickerSet and ShowPopup, so the completion popup reopens on the client, then exits
    ''' without saving. Success clears the inputs and rebinds the list.
    ''' </summary>
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Dim _cReqDto As New CleaningRequestDto()
        Dim _dtCleaned As DateTime
        Dim _hskCleaningBll As New HouseKeepingBLL
        Dim _bStatus As Boolean = False
        Try

            ' Both cleaned-by and cleaned-time must be non-blank after trimming. This outer check
            ' is reached first and shows the generic mandatory-fields warning.
            If txtCleanedBy.Value.Trim().Length > 0 And txtCleanedTime.Value.Trim().Length > 0 Then
                With _cReqDto
                    .cReqNo = hdnreqno.Value.Trim
                    ' Presence is checked on the visible employee box, but the id saved comes from
                    ' the hidEmployee hidden field, so the client must keep the two in step.
                    If txtEmpId.Value.Trim.Length > 0 Then
                        .sEmpId = hidEmployee.Value.Trim
                    Else
                        .sEmpId = ""
                        _genFun.RunScript(Me, "ShowError('Warning','Must enter employee....');", True)
                        _genFun.RunScript(Me, "datepickerSet();", True)
                        _genFun.RunScript(Me, "ShowPopup();", True)
                        txtEmpId.Focus()
                        Exit Sub
                    End If
                    If txtCleanedTime.Value.Trim.Length > 0 Then
                        Dim _return As Boolean
                        ' The time must match a day/month/year pattern with a 12-hour clock and an
                        ' AM/PM marker. Success is reported by the return value, and the parsed
                        ' value is then taken from _dtCleaned.
                        _return = _genFun.ConvertToDate(txtCleanedTime.Value.Trim, _dtCleaned, "dd/MM/yyyy hh:mm tt")
                        If _return = True Then
                            .dtCleanedDate = _dtCleaned
                        Else
                            _genFun.RunScript(Me, "ShowError('Warning','Invalid date please select from calender ');", True)
                            ' Throwing skips the save. The catch below only logs, so the warning
                            ' registered just above is the user's only feedback and the popup is
                            ' not reopened.
                            Throw New Exception("Invalid Cleaned Date")
                        End If
                    Else
                        _genFun.RunScript(Me, "ShowError('Warning','Must enter cleaning time....');", True)
                        _genFun.RunScript(Me, "datepickerSet();", True)
                        _genFun.RunScript(Me, "ShowPopup();", True)
                        txtCleanedTime.Focus()
                        Exit Sub
                    End If
                    If txtCleanedBy.Value.Trim.Length > 0 Then
                        ' The cleaned-by text is stored in sRemarks, not in the employee id.
                        .sRemarks = txtCleanedBy.Value.Trim
                    Else
                        _genFun.RunScript(Me, "ShowError('Warning','Must enter cleaning time....');", True)
                        _genFun.RunScript(Me, "datepickerSet();", True)
                        _genFun.RunScript(Me, "ShowPopup();", True)
                        txtCleanedBy.Focus()
                        Exit Sub
                    End If
                    ' hidClPlaceMain tells whether hidClPlNoMain holds a bed code or a location
                    ' code. The other field is set empty, so only one target reaches the update.
                    If hidClPlaceMain.Value.Trim.Length > 0 Then
                        If hidClPlaceMain.Value.Trim = "BED" Then
                            .sbedcode = hidClPlNoMain.Value.Trim
                            .sCleanedLocation = ""
                        End If
                        If hidClPlaceMain.Value.Trim = "LOC" Then
                            .sCleanedLocation = hidClPlNoMain.Value.Trim
                            .sbedcode = ""
                        End If
                    Else
                        _genFun.RunScript(Me, "ShowError('Error','Location and bed is missing....');", True)
                        _genFun.RunScript(Me, "datepickerSet();", True)
                        _genFun.RunScript(Me, "ShowPopup();", True)
                        Exit Sub
                    End If
                    ' The BLL receives the filled DTO with status C. Its Boolean result decides
                    ' between refreshing the list and reopening the popup for a retry.
                    .cStatus = "C"c
                End With
                _bStatus = _hskCleaningBll.updateCompleteClRequest(_cReqDto)
                If _bStatus = True Then
                    _genFun.RunScript(Me, "ShowError('Info','Data saved successfully ')", True)
                    txtCleanedBy.Value = ""
                    txtCleanedTime.Value = ""
                    ' This refill follows the update, so the list and badges reflect it. The
                    ' refill done in Page_Load ran before the update and still showed the request.
                    FillRepeater()
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','Fasiled to save clean completion');", True)
                    ' Restores the request number shown in the popup from hdnreqno before
                    ' reopening it, so the user retries the same request.
                    lablreqno.InnerText = hdnreqno.Value.Trim
                    _genFun.RunScript(Me, "datepickerSet();", True)
                    _genFun.RunScript(Me, "ShowPopup();", True)
                    txtCleanedBy.Focus()
                End If
            Else
                _genFun.RunScript(Me, "ShowError('Warning','Must enter mandatory fields');", True)
                ' Same recovery as a failed save: the label is refilled and the popup reopened so
                ' the entered values can be corrected.
                lablreqno.InnerText = hdnreqno.Value.Trim
                _genFun.RunScript(Me, "datepickerSet();", True)
                _genFun.RunScript(Me, "ShowPopup();", True)
                txtCleanedBy.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Shared WebMethod that client script can call as a page method without a postback. It builds
    ''' the same completion DTO as btnSave_Click from the keys cDate, reqNo, empCode, rMark, pLace
    ''' and locCode, and returns a dictionary whose STATUS is "1" on a successful update and "0"
    ''' otherwise. It touches no controls and refreshes nothing, so the caller must reload the list
    ''' itself.
    ''' </summary>
    <System.Web.Services.WebMethod()> _
     Public Shared Function GetSaved(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim _genFn As New GenFunction
        Dim _return As New Dictionary(Of String, String)
        Dim _cReqDto As New CleaningRequestDto()
        Dim _dtCleaned As DateTime
        Dim _hskCleaningBll As New HouseKeepingBLL
        Dim _reqno As String = ""
        Dim _empcode As String = ""
        Dim _rMark As String = ""
        Dim _pLace As String = ""
        Dim _locCode As String = ""

        Try
            ' A missing key makes the Dictionary indexer throw KeyNotFoundException, and a Nothing
            ' value makes Trim throw. Both end in the catch with STATUS "0". A blank or unparsable
            ' cDate returns "0" before any other key is read.
            If Not String.IsNullOrEmpty(paramData("cDate").Trim()) Then
                If Not _genFn.ConvertToDate(paramData("cDate").Trim(), _dtCleaned, "dd/MM/yyyy hh:mm tt") Then
                    _return.Add("STATUS", "0")
                    Return _return
                End If
            Else
                _return.Add("STATUS", "0")
                Return _return
            End If

            ' Here rMark supplies sRemarks, the role the cleaned-by text plays in btnSave_Click,
            ' and empCode is used directly as the employee id.
            _reqno = paramData("reqNo")
            _empcode = paramData("empCode")
            _rMark = paramData("rMark")
            _pLace = paramData("pLace")
            _locCode = paramData("locCode")

            With _cReqDto
                .cReqNo = _reqno.Trim
                .sEmpId = _empcode.Trim
                .dtCleanedDate = _dtCleaned
                .sRemarks = _rMark.Trim
                ' After trimming, pLace must be exactly BED or LOC. A blank or any other value
                ' returns "0" before the update runs, and the other target code is set empty.
                If _pLace.Trim.Length > 0 Then
                    If _pLace.Trim = "BED" Then
                        .sbedcode = _locCode.Trim
                        .sCleanedLocation = ""
                    ElseIf _pLace.Trim = "LOC" Then
                        .sCleanedLocation = _locCode.Trim
                        .sbedcode = ""
                    Else
                        _return.Add("STATUS", "0")
                        Return _return
                    End If
                Else
                    _return.Add("STATUS", "0")
                    Return _return
                End If
                .cStatus = "C"c
            End With
            Dim _bStatus As Boolean = False
            ' A False from the BLL and an exception both produce "0", so the caller cannot tell a
            ' rejected update from an error. Only the log shows the difference.
            _bStatus = _hskCleaningBll.updateCompleteClRequest(_cReqDto)
            If _bStatus = True Then
                _return.Add("STATUS", "1")
            Else
                _return.Add("STATUS", "0")
            End If

        Catch ex As Exception
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _return.Add("STATUS", "0")
        End Try
        Return _return
    End Function
    ''' <summary>
    ''' Puts the request in hdnHoldReqNo on hold. Remarks are checked first, then the employee, then
    ''' the place. Each failure restores the hold popup through ShowPopupHold and exits, and success
    ''' clears the remarks and rebinds the list.
    ''' </summary>
    Protected Sub btnHoldSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHoldSave.Click
        Dim _cReqDto As New CleaningRequestDto()
        Dim _hskCleaningBll As New HouseKeepingBLL
        Dim _bStatus As Boolean = False
        Try
            With _cReqDto
                .cReqNo = hdnHoldReqNo.Value.Trim
                If txtHoldRemarks.Value.Trim.Length > 0 Then
                    .sRemarks = txtHoldRemarks.Value.Trim
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','Enter Remarks');", True)
                    _genFun.RunScript(Me, "datepickerSet();", True)
                    _genFun.RunScript(Me, "ShowPopupHold();", True)
                    ' The hold label is refilled from the hidden request number so the reopened
                    ' popup still names the request.
                    lblHolreqno.InnerText = hdnHoldReqNo.Value.Trim
                    txtHoldRemarks.Focus()
                    Exit Sub
                End If
                If txtHoldEmployee.Value.Trim.Length > 0 Then
                    ' Reads the same hidEmployee hidden field that the completion popup uses,
                    ' while the presence check looks at txtHoldEmployee.
                    .sEmpId = hidEmployee.Value.Trim
                Else
                    .sEmpId = ""
                    _genFun.RunScript(Me, "ShowError('Warning','Enter employee');", True)
                    _genFun.RunScript(Me, "datepickerSet();", True)
                    _genFun.RunScript(Me, "ShowPopupHold();", True)
                    txtHoldEmployee.Focus()
                    Exit Sub
                End If
                ' Same BED/LOC selection as in btnSave_Click, but read from the hold popup's own
                ' hidden fields.
                If hidHoldPlaceMain.Value.Trim.Length > 0 Then
                    If hidHoldPlaceMain.Value.Trim = "BED" Then
                        .sbedcode = hidHoldPlNoMain.Value.Trim
                        .sCleanedLocation = ""
                    End If
                    If hidHoldPlaceMain.Value.Trim = "LOC" Then
                        .sCleanedLocation = hidHoldPlNoMain.Value.Trim
                        .sbedcode = ""
                    End If
                Else
                    _genFun.RunScript(Me, "ShowError('Error','Location and bed is missing....');", True)
                    _genFun.RunScript(Me, "datepickerSet();", True)
                    _genFun.RunScript(Me, "ShowPopupHold();", True)
                    lblHolreqno.InnerText = hdnHoldReqNo.Value.Trim
                    Exit Sub
                End If
                ' Status H keeps the request inside the P/H condition of FillRepeater, so a held
                ' request stays listed after the refresh, and its CURRENTSTATUS badge counts are
                ' recomputed.
                .cStatus = "H"c
            End With
            _bStatus = _hskCleaningBll.updateHoldRequest(_cReqDto)
            If _bStatus = True Then
                _genFun.RunScript(Me, "ShowError('Info','Data saved successfully ')", True)
                txtHoldRemarks.Value = ""
                FillRepeater()
            Else
                _genFun.RunScript(Me, "ShowError('Warning','Failed to Hold');", True)
                lblHolreqno.InnerText = hdnHoldReqNo.Value.Trim
                _genFun.RunScript(Me, "datepickerSet();", True)
                _genFun.RunScript(Me, "ShowPopupHold();", True)
                txtHoldRemarks.Focus()
            End If
        Catch ex As Exception
            ' Exceptions are logged and also reported to the user with the same message as a
            ' failed update, but the hold popup is not reopened.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Failed to Hold');", True)
        End Try
    End Sub

End Class
