Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.IO

Partial Class LR_ResultEntryBillwiseHome
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Page-level helper shared by the instance methods for session checks, log writing and
    ''' client-script registration; the Shared web methods below cannot reach it, so each creates
    ''' its own GenFunction.
    ''' </summary>
    Private _genFn As GenFunction = New GenFunction()

    ''' <summary>
    ''' Two parts. On every request it hides the master page's sample-collection panel and checks
    ''' the session. On the first load only, it seeds the date range, fills the dropdowns, stores
    ''' the lab codes and rights, and builds the procedure-group picker. Postbacks rely on ViewState
    ''' to keep those controls populated.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The master page must contain a control with this ID. FindControl returns Nothing
        ' otherwise, and setting Visible on it raises a NullReferenceException.
        CType(Me.Master.FindControl("DivSampleColSelection"), HtmlGenericControl).Visible = False
        _genFn.CheckSession()

        If Not IsPostBack Then
            Dim objBLL As LabResultBLL = New LabResultBLL()
            Dim objLAB As LABParameterSettingDTO = New LABParameterSettingDTO()
            Dim backDays As Integer = objBLL.GetLabBackdaysParameter(Session("HoCode"))
            ' The from-date is today minus the lab's back-days setting. With backDays = 7 it shows
            ' the day one week ago; with 0 both boxes show today. InvariantCulture keeps the "/"
            ' separator whatever the server culture is.
            txtFdate.Value = Date.Now.AddDays(-backDays).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
            txtTdate.Value = Date.Now.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
            LoadClinic()
            ' This runs before Session("LbCode") is assigned below. On a fresh session
            ' FillcmbWiseSelection therefore takes its own fallback lookup of the lab code.
            FillcmbWiseSelection()
            FillCancelReason()
            _genFn.CheckSession()
            ' The lab outlet is derived from the head-office code, and OutletCode mirrors it.
            ' DrawResult later filters test results by this session value.
            Session("LbCode") = objBLL.GetLabOutLet(Session("HoCode").ToString.Trim()).Trim()
            Session("OutletCode") = Session("LbCode")
            objLAB = objBLL.GetLabParameter(Session("HoCode"), Session("LbCode"))
            LoadRights()
            Dim ResultKeyReturn As Integer = 0
            ' The picker is built only while the hidden selection field is empty. The default
            ' CalFrm of "N" lets FillProcedures write the resulting selection into
            ' Session("PgCode").
            If Len(hdnNSCode.Value) = 0 Then
                FillProcedures()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends the search modes in a fixed order: BW, PW, SW, WW, then SR only when the lab
    ''' parameter allows it. Items are added without clearing, so a second call would duplicate
    ''' them; Page_Load calls it once per first load. On an exception the error is logged and the
    ''' dropdown keeps whatever items were added before the failure.
    ''' </summary>
    Public Sub FillcmbWiseSelection()
        Try

            Dim objLabBLL As LabResultBLL = New LabResultBLL()
            Dim objLAB As LABParameterSettingDTO
            Dim objLi As ListItem
            Dim strLabCode As String = ""
            ' Prefers the lab code already in session. Otherwise it repeats the head-office lookup
            ' that Page_Load uses.
            If IsNothing(Session("LbCode")) Then
                Dim bLL As LabResultBLL = New LabResultBLL()
                strLabCode = bLL.GetLabOutLet(Session("HoCode").ToString.Trim()).Trim()
            Else
                strLabCode = Session("LbCode").ToString()
            End If
            objLAB = objLabBLL.GetLabParameter(Session("HoCode"), strLabCode)

            objLi = New ListItem("Bill# Wise", "BW")
            cmbWiseSelection.Items.Add(objLi)
            objLi = New ListItem("Patient# Wise", "PW")
            cmbWiseSelection.Items.Add(objLi)
            objLi = New ListItem("Sample# Wise", "SW")
            cmbWiseSelection.Items.Add(objLi)
            objLi = New ListItem("Work# Wise", "WW")
            cmbWiseSelection.Items.Add(objLi)
            ' This is an exact string match. Any other value, including a lowercase "y", leaves
            ' the Service# option out.
            If objLAB.EnableSrvceNosearch = "Y" Then
                objLi = New ListItem("Service# Wise", "SR")
                cmbWiseSelection.Items.Add(objLi)
            End If
        Catch ex As Exception
            Dim _generic As New GenFunction
            _generic.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Binds cancel reasons with RS_CODE as the value and RSC_DESC as the text. A "--Select--"
    ''' placeholder with value "0" goes at index 0 whether or not rows came back, so "0" always
    ''' means no reason chosen.
    ''' </summary>
    Private Sub FillCancelReason()
        Dim objLabResultBLL As New LabResultBLL()
        Try
            Dim dtCancelReason As New DataTable
            dtCancelReason = objLabResultBLL.GetLabCancelReasonMaster()
            ' Both operands of And are evaluated. A Nothing table therefore ends in the Catch
            ' block rather than the Else branch, and the dropdown then gets no placeholder.
            If Not IsNothing(dtCancelReason) And dtCancelReason.Rows.Count > 0 Then
                ddlCancelreason.DataSource = dtCancelReason
                ddlCancelreason.DataValueField = "RS_CODE"
                ddlCancelreason.DataTextField = "RSC_DESC"
                ddlCancelreason.DataBind()
                ddlCancelreason.Items.Insert(0, New ListItem("--Select--", "0"))
            Else
                ddlCancelreason.Items.Insert(0, New ListItem("--Select--", "0"))
            End If
        Catch ex As Exception
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Error','Something wrong happens ');", True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the current user's menu rows for module "LR" and keeps them in ViewState("Rights").
    ''' This lets them travel with the page across postbacks without another query.
    ''' </summary>
    Private Sub LoadRights()
        Dim objMenu As New MenuBLL()
        Dim dtMenu As New DataTable()
        Dim strbMenu As New StringBuilder()
        Dim whereCondition As String = ""
        ' Reads HoCode, UserCode and UserName from session. These must be set by the time the
        ' first load runs.
        dtMenu = objMenu.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "LR", "S", "")
        ViewState("Rights") = dtMenu
    End Sub

    ''' <summary>
    ''' Builds the procedure-group picker as raw HTML into divNurseStationSel, with one checkbox
    ''' item per group sorted by description. Checked items come from the comma-separated PG_CODE
    ''' list in hdnNSCode. When that list is empty, every group is checked. With CalFrm "N" the
    ''' checked codes are saved to Session("PgCode"); any other value, such as the "R" passed by the
    ''' reload button, leaves the session untouched.
    ''' </summary>
    Public Sub FillProcedures(Optional ByVal CalFrm As Char = "N"c)
        Dim dtPgParam As DataTable = New DataTable()
        Dim objLabResultBLL As LabResultBLL
        Dim TabPgName = "", SelectedActive = "", CheckedCheckbox = "", strUL = "", strPGCode = "", strPgCheck As String = ""
        Dim prcsCount As Integer = 0, concatPg = ""
        dtPgParam.Clear()
        objLabResultBLL = New LabResultBLL()
        prcsCount = 0
        concatPg = ""

        dtPgParam = objLabResultBLL.GetProcedureGroups(Request("Module"), Session("UserCode"))
        ' A stored session selection overwrites whatever the hidden field posted back. The
        ' server-side choice therefore wins on every rebuild.
        If Not IsNothing(Session("PgCode")) Then
            hdnNSCode.Value = Session("PgCode")
        End If
        If dtPgParam.Rows.Count > 0 Then
            strUL = "<ul><span style=""line-height: 10px;margin-top: -10px;"" class='DocSelTitle'><input type='checkbox' id='ChkAll' runat='server' style='float: left;margin-right: 19px;'/>Change Procedure Groups</span> <img id='imgNurseClose' src='../img/whiteclose.png' title='Close' class='BoxClose' style='background: rgb(100, 93, 93);width: 14px;height: 14px;margin-right: 6px;margin-top:19px;'>"

            ' An empty filter returns every row, and the sort string orders them ascending by
            ' PGC_DESC.
            For Each dr As DataRow In dtPgParam.Select("", "PGC_DESC")
                If hdnNSCode.Value <> "" Then
                    ' Codes are matched exactly after splitting on commas, with no trimming. With
                    ' hdnNSCode = "A1,B2", group A1 is checked, B3 is not, and concatPg gains
                    ' "A1,". A stray space such as "A1, B2" would leave B2 unchecked.
                    If hdnNSCode.Value.Split(","c).Contains(dr("PG_CODE").ToString()) Then
                        SelectedActive = " class='Active' "
                        CheckedCheckbox = " checked='checked' "
                        concatPg = concatPg & dr("PG_CODE") & ","
                    Else
                        SelectedActive = ""
                        CheckedCheckbox = ""
                    End If
                Else
                    ' No stored selection means all groups are active. The first visit therefore
                    ' shows results for every group.
                    SelectedActive = " class='Active' "
                    CheckedCheckbox = " checked='checked' "
                    concatPg = concatPg & dr("PG_CODE") & ","
                End If
                ' The running count gives each checkbox a unique id (chkProcedure1, chkProcedure2,
                ' …) in the same sorted order as the list.
                prcsCount = prcsCount + 1
                ' The description is trimmed and proper-cased, so "HAEMATOLOGY" displays as
                ' "Haematology". The PG_CODE rides in data-Nscode for client code to read back.
                strUL = strUL & "<li data-Nscode=" & dr("PG_CODE") & "><a href='#' " & SelectedActive & "><input type='checkbox' " & CheckedCheckbox & " id=chkProcedure" & prcsCount.ToString() & " style='float: left;margin-right: 19px;top: 3px;'/>" + Trim(StrConv(Trim(dr("PGC_DESC")), VbStrConv.ProperCase)) & "</a></li>"

            Next
            strUL = strUL + "</ul>"
            ' The Ok and Cancel buttons follow the closing list tag, so they sit below the group
            ' list inside the same container.
            strUL = strUL & "<input type='button' class='NewButton' id='btnNurseOk' value='Ok' runat='server' style='width: 55px;margin-left: 147px;margin-top: 5px;margin-bottom: 5px;'/>"
            strUL = strUL & "<input type='button' class='NewButton' id='btnNurseClose' value='Cancel' runat='server' style='width: 55px;margin-left: 4px' />"

            divNurseStationSel.InnerHtml = strUL


        Else
            ' With no groups for this module and user, the container is emptied and hidden on the
            ' client.
            divNurseStationSel.InnerHtml = ""
            _genFn.RunScript(Me, "$('#divNurseStationSel').hide();", True)
        End If
        ' Trailing commas are trimmed before saving: checked A1 and B2 give "A1,B2," and store
        ' "A1,B2". With no rows, an empty string is stored, which the next rebuild reads as "all
        ' groups".
        If CalFrm = "N" Then
            Session("PgCode") = concatPg.Trim().TrimEnd(","c)
        End If
    End Sub

    ''' <summary>
    ''' Binds hospitals with MH_CODE as the value and MHC_DESC as the text. The "--Hospital --"
    ''' placeholder with an empty value is inserted only when rows exist, so an empty result leaves
    ''' the dropdown with no items.
    ''' </summary>
    Private Sub LoadClinic()

        Try
            Dim dtHospital As New DataTable
            Dim objLabResultBLL As New LabResultBLL
            Dim li As ListItem
            dtHospital = objLabResultBLL.GetMultiHospitals("")
            li = New ListItem("--Hospital --", "")
            If dtHospital.Rows.Count > 0 Then
                cmbClinic.DataSource = dtHospital
                cmbClinic.DataTextField = "MHC_DESC"
                cmbClinic.DataValueField = "MH_CODE"
                cmbClinic.DataBind()
                cmbClinic.Items.Insert(0, li)

            End If
        Catch ex As Exception
            _genFn.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Error','Something wrong happens ');", True)
        End Try
    End Sub

    ''' <summary>
    ''' This page method expects the keys pg_Code, SampNo and BillNo in paramData. It returns an
    ''' HTML table of one bill's tests, grouped by main procedure. It returns "&lt;div&gt;Session
    ''' Expires&lt;/div&gt;" without HoCode, an empty string when no rows match, and "Failed to load
    ''' " on any exception, including a missing key.
    ''' </summary>
    <WebMethod()>
    Public Shared Function DrawResult(ByVal paramData As Dictionary(Of String, String)) As String
        Dim objResult As New LabResultBLL()
        Dim dtResult As New DataTable()
        Dim strResult As New StringBuilder()
        Dim objGeneric As New GenFunction
        strResult.Append("")
        Dim strFromquery As String = ""
        Try

            Dim objMenu As New MenuBLL()
            Dim dtRights As New DataTable()
            Dim strbMenu As New StringBuilder()
            Dim CancelFilter As String = ""

            ' The method is Shared, so session values come through HttpContext.Current rather than
            ' the page. The head-office code is checked first because every query below depends on
            ' it.
            If IsNothing(HttpContext.Current.Session("HoCode")) Then
                strResult.Append("<div>Session Expires</div>")
                Return strResult.ToString()
            End If

            dtRights = objMenu.GetUserMenuData(HttpContext.Current.Session("HoCode"), HttpContext.Current.Session("UserCode"), HttpContext.Current.Session("UserName"), "LR", "S", "")
            Dim dtMainTests As New DataTable
            objGeneric.CheckSession()
            Dim strarr() As Char = {","c}
            ' Strips the trailing commas left by the client selection, e.g. "A1,B2," becomes
            ' "A1,B2".
            paramData("pg_Code") = paramData("pg_Code").ToString.TrimEnd(strarr)
            Dim strbmslno As String = ""
            ' Builds extra filter text appended to the result query. Sample number is included
            ' only when given; bill number always is. Single quotes are doubled. SampNo "S10" with
            ' BillNo "B5" yields " and testresult.SMC_SLNO='S10' and testresult.bmc_slno='B5' ".
            If paramData("SampNo").Trim.Length > 0 Then
                strbmslno = " and testresult.SMC_SLNO='" & paramData("SampNo").Trim.Replace("'", "''") & "'"
            End If
            strbmslno = strbmslno + " and testresult.bmc_slno='" & paramData("BillNo").Trim.Replace("'", "''") & "' "
            dtResult = objResult.GetTestResult(paramData("pg_Code").Trim, HttpContext.Current.Session("lbCode"), HttpContext.Current.Session("HoCode"), "", "", "", strbmslno)


            If dtResult.Rows.Count > 0 Then
                Dim dvmainTest As New DataView(dtResult)

                ' Distinct combinations of these seven columns drive the outer loop. A main
                ' procedure whose rows differ in any of them, such as refund amount, would produce
                ' more than one section.
                dtMainTests = dvmainTest.ToTable(True, "pd_code", "PDC_GROUP", "bmc_slno", "MainProcedure", "bm_no", "BDN_REFUNDAMT", "pt_no")

                Dim dv As New DataView(dtResult)

                Dim Dt_booking_id As DataTable = dv.ToTable(True, "bmc_slno", "bm_no", "pt_no")
                strResult.Append("<table id='tblVerification' cellpading='0' cellspacing='0' style='width: 100%;margin: 0px;padding: 0px;border: 1px solid rgb(192, 232, 247);' class='CommonTable'>")
                strResult.Append("<thead style='background-color:  rgb(189, 189, 189);'>")
                strResult.Append("<tr>")
                strResult.Append("<td>Sample#</td>")
                strResult.Append("<td>Sub Procedure</td>")
                strResult.Append("<td>Test</td>")
                strResult.Append("<td>Result Type</td>")
                strResult.Append("<td>&nbsp;</td>")

                strResult.Append("</tr>")
                strResult.Append("</thead>")

                For Each drTest As DataRow In dtMainTests.Rows
                    Dim pdCode = dtResult.Rows(0)("PD_CODE")
                    strResult.Append("<tbody>")
                    Dim Refunded As String = ""
                    ' A refund amount above zero adds the partial-refund icon to the
                    ' main-procedure header.
                    If CDbl(drTest("BDN_REFUNDAMT")) > 0 Then
                        Refunded = "<img src='../LabResult/img/PartialRefund.png' style='float:right;'  title='Partial Refund Indication' />"
                    End If

                    ' The header takes MainProcedure from the first row with this pd_code. The
                    ' code came from dtResult itself, so the Select always finds at least one row
                    ' and CopyToDataTable has data to copy.
                    strResult.Append("<tr><td style='background-color: white ! important;' colspan='4'><span class='SpanStyle'><span style='color: #A97D00;'>Main Procedure : </span>" & dtResult.Select("pd_code='" & drTest("PD_CODE") & "'").CopyToDataTable().Rows(0)("MainProcedure") & Refunded & "</span></td></tr>")
                    Dim slno As Integer = 0
                    ' Tests under the current main procedure are listed in ascending tgn_no order.
                    For Each row As DataRow In dtResult.Select("pd_code='" & drTest("PD_CODE") & "'", "tgn_no asc")
                        slno = slno + 1

                        Dim outsideTest As String = ""
                        ' Only tests flagged "Y" as outside tests get the icon and the hidden
                        ' remark dialog.
                        If row("TSC_TESTOUTSIDE") = "Y" Then
                            outsideTest = "<img src='../LabResult/img/OutSideTest.png' id='outSideTest' style='float:right;' /> <div id='Dialogdiv'  style='position: absolute; z-index: 1; padding: 0.3em; left: 851px; float: right; height: 86px; width: 11%; border: 2px solid rgb(255, 170, 127); display: none; background: rgb(255, 255, 255);'><label id='lblRemarkText'></label></div>"
                        End If
                        Dim testDate = ""
                        ' Collection time is optional: a null BMD_COLL leaves data-TestDate empty.
                        ' BMD_DATE, used below, is cast without a null check and must be present.
                        If Not IsDBNull(row("BMD_COLL")) Then
                            testDate = CType(row("BMD_COLL"), Date).ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture)
                        End If
                        Dim stropen As String = ""
                        'TESTOUTSIDEREMARKS
                        strResult.Append("<tr class='ContentClass'  " & stropen & " data-entered='" & row("TSC_ENTERED") & "'    data-Bmno='" & row("bm_no") & "' data-ptno='" & row("Pt_no") & "' data-TestDate='" & testDate & "'  data-BmdDate='" & CType(row("BMD_DATE"), Date).ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture) & "' data-pdcode='" & row("Pd_Code") & "' data-test='" & row("TSC_PDCODESUB") & "' data-type='" & row("PDC_REPTYPE") & "' data-bmccnt='" & row("BMC_CNT") & "' data-namemainproc='" & HttpUtility.HtmlAttributeEncode(row("pdc_desc").ToString()) & "' data-bmcslno='" & row("bmc_slno") & "' data-nametest='" & HttpUtility.HtmlAttributeEncode(row("pdc_desc").ToString()) & "'  data-remark='" & HttpUtility.HtmlAttributeEncode(row("TESTOUTSIDEREMARKS").ToString()) & "' >")
                        ' Names longer than 50 characters are cut to 50, trimmed, and suffixed
                        ' with "...". A 60-character name shows its first 50 characters plus
                        ' "...", while the title attribute keeps the full text.
                        Dim content As Object = row("Subprocedure")
                        Dim contenttitle As Object = row("Subprocedure")
                        If content.Trim.Length > 50 Then
                            content = Left(content, 50).Trim & "..."
                        End If
                        ' A null sample number renders an empty cell, keeping the four-column
                        ' layout aligned.
                        If Not IsDBNull(row("SMC_SLNO")) Then
                            strResult.Append("<td>" & row("SMC_SLNO").ToString() & "</td>")
                        Else
                            strResult.Append("<td>" & "" & "</td>")
                        End If
                        strResult.Append("<td title='" & HttpUtility.HtmlAttributeEncode(contenttitle.ToString()) & "'>" & content & "</td>")
                        Dim pdcdesc As Object = row("pdc_desc")
                        Dim pdcdesctitle As Object = row("pdc_desc")
                        If pdcdesc.Trim.Length > 50 Then
                            pdcdesc = Left(pdcdesc, 50).Trim & "..."
                        End If
                        strResult.Append("<td title='" & HttpUtility.HtmlAttributeEncode(pdcdesctitle.ToString()) & "'>" & pdcdesc & outsideTest & "</td>")
                        Dim pdc_reptype As String = ""
                        Dim val As String = ""
                        ' The report-type code is normalised to trimmed upper case before lookup.
                        ' A null or unrecognised code leaves val empty and the Result Type cell
                        ' blank.
                        If Not IsDBNull(row("PDC_REPTYPE")) Then
                            pdc_reptype = row("PDC_REPTYPE").ToString.Trim.ToUpper
                        End If
                        Select Case pdc_reptype.Trim.ToUpper
                            Case "X"
                                val = "Fixed Head"
                            Case "I"
                                val = "Immunology"
                            Case "N"
                                val = "Normal Value"
                            Case "A"
                                val = "ABO Grouping"
                            Case "B"
                                val = "Blood Group"
                            Case "C"
                                val = "Serology"
                            Case "D"
                                val = "DC"
                            Case "F"
                                val = "Free Form"
                            Case "G"
                                val = "GTT"
                            Case "H"
                                val = "Histopathology"
                            Case "R"
                                val = "Formated Form"
                            Case "L"
                                val = "Culture"
                            Case "M"
                                val = "Microbiology"
                            Case "O"
                                val = "None"
                            Case "P"
                                val = "Microscopy"
                            Case "S"
                                val = "Stool"
                            Case "U"
                                val = "Urine Micro"
                            Case "Y"
                                val = "Type RH"
                            Case "E"
                                val = "Semen Analysis"
                            Case "T"
                                val = "Cytology"
                            Case "J"
                                val = "Cytology(Gynic)"
                            Case "K"
                                val = "Cytology(Non Gynic)"
                        End Select

                        strResult.Append("<td >" + val + "</td>")

                        ' The Result button repeats the row's data attributes and adds pg_code and
                        ' smc_slno. A click handler can therefore take everything it needs from
                        ' the button alone.
                        strResult.Append("<td><input type='button' style='height: 24px;margin-top: 0px;'  data-test='" & row("TSC_PDCODESUB") & "'  data-pgcode='" & row("pg_code") & "'  data-entered='" & row("TSC_ENTERED") & "' data-SmcSlno='" & row("smc_slno") & "'  data-Bmno='" & row("bm_no") & "' data-ptno='" & row("Pt_no") & "' data-TestDate='" & testDate & "'  data-BmdDate='" & CType(row("BMD_DATE"), Date).ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture) & "' data-pdcode='" & row("Pd_Code") & "' data-test='" & row("TSC_PDCODESUB") & "' data-type='" & row("PDC_REPTYPE") & "' data-bmccnt='" & row("BMC_CNT") & "' data-namemainproc='" & HttpUtility.HtmlAttributeEncode(row("pdc_desc").ToString()) & "' data-bmcslno='" & row("bmc_slno") & "' data-nametest='" & HttpUtility.HtmlAttributeEncode(row("pdc_desc").ToString()) & "' alt='Result Edit' class='btnresultEntry NewButton' value='Result' title='Enter Result'/></td>")
                        strResult.Append("</tr>")
                    Next
                Next
                ' The table is closed only inside the rows-found branch. When nothing matches, the
                ' method returns the empty string built above.
                strResult.Append("</tbody></table>")
            End If

            Return strResult.ToString()
        Catch ex As Exception
            Dim _generic As New GenFunction
            _generic.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "Failed to load "
        End Try
    End Function


    ''' <summary>
    ''' Serves type-ahead lookups. paramData("Type") selects DOCTOR, TEST, INSURANCE, CUSTOMER or
    ''' TECHNICIAN, and sFilter carries the typed text. Each case returns a &lt;Ul&gt; of links that
    ''' call a matching client function (InsertDoctor, InsertLabTest, and so on), or a "No Data
    ''' Found" list. An unknown Type returns an empty string.
    ''' </summary>
    <WebMethod()>
    Public Shared Function LoadAjax(ByVal paramData As Dictionary(Of String, String)) As String
        Dim strDesc As String = ""
        Dim labBLL As New LabResultBLL()
        Dim insBLL As New InsuranceBLL()
        Dim ResultTable As New DataTable()
        Dim resultString As New StringBuilder()
        Dim ResultParams As New DataTable()
        resultString.Append("")
        Try
            ' Len of a missing session value is 0, so an absent UserCode returns the "Session
            ' Expired" list before any query runs.
            If Len(HttpContext.Current.Session("UserCode")) <= 0 Then
                resultString.AppendLine("<Ul>")
                resultString.AppendLine("<li><a><span style='color:red'>Session Expired</span></a><li>")
                resultString.AppendLine("</Ul>")
                Return resultString.ToString()
            End If
            Select Case paramData("Type")
                Case "DOCTOR"
                    ' The filter is optional. An empty sFilter leaves strDesc empty so the BLL
                    ' receives no name condition. Otherwise the text is upper-cased, quote-doubled
                    ' and wrapped in % for a contains match.
                    If paramData("sFilter").Trim.Length > 0 Then
                        strDesc = " upper( DOCTOR.DOC_NAME)  like '%" + paramData("sFilter").Trim.ToUpper.Replace("'", "''") + "%'"
                    End If

                    ResultTable = labBLL.GetDoctorMulti(strDesc, HttpContext.Current.Session("HoCode"))
                    If ResultTable.Rows.Count > 0 Then
                        resultString.AppendLine("<Ul>")
                    End If
                    For Each dr As DataRow In ResultTable.Rows
                        ' The name is JavaScript-encoded and then attribute-encoded because it
                        ' sits in a JS string inside an href. The highlight treats the filter as
                        ' literal text and ignores case, and shows the filter as typed. With an
                        ' empty filter the pattern matches between every character, inserting
                        ' empty spans.
                        resultString.AppendLine("<li><a href=""javascript:InsertDoctor('" & HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(dr("DOC_NAME").ToString())) & "','" & dr("DO_CODE") & "');"">" & Regex.Replace(dr("DOC_NAME").ToString(), Regex.Escape(paramData("sFilter")), "<span style='color:red'>" + paramData("sFilter").ToString() + "</span>", RegexOptions.IgnoreCase) & "</a></li>")
                    Next
                    If ResultTable.Rows.Count > 0 Then
                        resultString.AppendLine("</Ul>")
                    Else
                        resultString.AppendLine("<Ul>")
                        resultString.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        resultString.AppendLine("</Ul>")
                    End If
                Case "TEST"
                    If paramData("sFilter").Trim.Length > 0 Then
                        ' Same contains-match pattern as the doctor lookup, applied to the test
                        ' description view.
                        strDesc = " upper(VW_PRODESCRIPTION.PDC_DESC) like '%" + paramData("sFilter").Trim.ToUpper.Replace("'", "''") + "%'"
                    End If

                    ResultTable = labBLL.GetLabTest(strDesc, HttpContext.Current.Session("HoCode"))
                    If ResultTable.Rows.Count > 0 Then
                        resultString.AppendLine("<Ul>")
                    End If
                    For Each dr As DataRow In ResultTable.Rows

                        resultString.AppendLine("<li><a href=""javascript:InsertLabTest('" & HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(dr("PDC_DESC").ToString())) & "','" & dr("pd_code") & "');"">" & Regex.Replace(dr("PDC_DESC").ToString(), Regex.Escape(paramData("sFilter")), "<span style='color:red'>" + paramData("sFilter").ToString() + "</span>", RegexOptions.IgnoreCase) & "</a></li>")

                    Next
                    If ResultTable.Rows.Count > 0 Then
                        resultString.AppendLine("</Ul>")
                    Else
                        resultString.AppendLine("<Ul>")
                        resultString.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        resultString.AppendLine("</Ul>")
                    End If

                Case "INSURANCE"
                    ' Unlike the other cases, the raw, untrimmed filter goes straight to
                    ' GetInsurance with no condition built here.
                    ResultTable = insBLL.GetInsurance(paramData("sFilter"))
                    If ResultTable.Rows.Count > 0 Then
                        resultString.AppendLine("<Ul>")
                    End If
                    For Each dr As DataRow In ResultTable.Rows
                        ' The insurance link passes three values to InsertInsCompany: name, CODE
                        ' and TYPE.
                        resultString.AppendLine("<li><a href=""javascript:InsertInsCompany('" & HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(dr("NAME").ToString())) & "','" & dr("CODE") & "','" & dr("TYPE") & "');"">" & Regex.Replace(dr("NAME").ToString(), Regex.Escape(paramData("sFilter")), "<span style='color:red'>" + paramData("sFilter").ToString() + "</span>", RegexOptions.IgnoreCase) & "</a></li>")
                    Next
                    If ResultTable.Rows.Count > 0 Then
                        resultString.AppendLine("</Ul>")
                    Else
                        resultString.AppendLine("<Ul>")
                        resultString.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        resultString.AppendLine("</Ul>")
                    End If
                Case "CUSTOMER"
                    If paramData("sFilter").Trim.Length > 0 Then
                        ' Same contains-match pattern, on customer names.
                        strDesc = " upper(CUSTOMER.CUC_NAME) like '%" + paramData("sFilter").Trim.ToUpper.Replace("'", "''") + "%'"
                    End If

                    ResultTable = labBLL.GetCustomerMulti(strDesc, HttpContext.Current.Session("HoCode"))
                    If ResultTable.Rows.Count > 0 Then
                        resultString.AppendLine("<Ul>")
                    End If
                    For Each dr As DataRow In ResultTable.Rows

                        resultString.AppendLine("<li><a href=""javascript:InsertCustomer('" & HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(dr("CUC_NAME").ToString())) & "','" & dr("CU_CODE") & "');"">" & Regex.Replace(dr("CUC_NAME").ToString(), Regex.Escape(paramData("sFilter")), "<span style='color:red'>" + paramData("sFilter").ToString() + "</span>", RegexOptions.IgnoreCase) & "</a></li>")

                    Next
                    If ResultTable.Rows.Count > 0 Then
                        resultString.AppendLine("</Ul>")
                    Else
                        resultString.AppendLine("<Ul>")
                        resultString.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        resultString.AppendLine("</Ul>")
                    End If

                Case "TECHNICIAN"
                    Dim objLabTech As New LabResultBLL
                    Dim techTable As New DataTable

                    ' The technician lookup passes the trimmed filter and an empty second
                    ' argument. The link also carries paramData("ctrl"), so the client knows which
                    ' input to fill.
                    techTable = objLabTech.GetLabTechnician(paramData("sFilter").Trim, "")
                    If techTable.Rows.Count > 0 Then
                        resultString.AppendLine("<Ul>")
                        For Each dr As DataRow In techTable.Rows
                            ' Here the highlight uses the trimmed filter, so leading or trailing
                            ' spaces typed by the user do not stop a match.
                            resultString.AppendLine("<li><a href='javascript:void(0)' onclick=""javascript:InsertTechnicians('" & HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(dr("LTC_DESC").ToString())) & "','" & dr("LT_CODE") & "','" & paramData("ctrl") & "');"">" & Regex.Replace(dr("LTC_DESC").ToString(), Regex.Escape(paramData("sFilter").Trim()), "<span style='color:red'>" + paramData("sFilter").Trim() + "</span>", RegexOptions.IgnoreCase) & "</a></li>")
                        Next
                        resultString.AppendLine("</Ul>")
                    Else
                        resultString.AppendLine("<Ul>")
                        resultString.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        resultString.AppendLine("</Ul>")
                    End If
            End Select
            Return resultString.ToString()

        Catch ex As Exception
            Dim _generic As New GenFunction
            _generic.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' Failures return plain text rather than a <Ul>, so the caller receives a different
            ' shape from the success paths.
            Return "Error Happens"
        End Try
    End Function

    ''' <summary>
    ''' Reload handler. It calls LoadDocHome, rebuilds the picker with "R" so Session("PgCode")
    ''' stays as it is, then calls setcmbsel and the margin adjustment, in that order.
    ''' </summary>
    Protected Sub BtntempLoadHome_ServerClick(sender As Object, e As EventArgs) Handles BtntempLoadHome.ServerClick
        _genFn.RunScript(Me, "LoadDocHome();", True)
        FillProcedures("R"c)
        _genFn.RunScript(Me, "setcmbsel();", True)
        _genFn.RunScript(Me, "$('#DivContent').css('margin-top', '3%');", True)
    End Sub

End Class
