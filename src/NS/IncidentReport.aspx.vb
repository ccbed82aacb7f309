Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls

Partial Class NS_IncidentReport
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' On the first request a slno value from the request is copied into the hidden serial field
    ''' and that report is loaded. On every request, postbacks included, the hidden serial then
    ''' decides whether Print shows and whether the four date and time inputs are locked, so the
    ''' incident and report times of a stored report cannot be edited.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Only the first request reads slno; on postbacks the hidden field carries the serial
        ' number posted back with the form.
        If Not IsPostBack Then
            If Request("slno") <> "" Then
                hdnuinslno.Value = Request("slno").ToString

                Load_Reports()

            End If
            ' Print is hidden here, but the check below shows it again when the hidden serial was
            ' filled, so that check decides the final state.
            btnPrint.Visible = False

        End If

        If hdnuinslno.Value <> "" Then
            btnPrint.Visible = True
            txt_Dateofincdent.Disabled = True
            txt_Timeofincenct.Disabled = True
            txt_datereport.Disabled = True
            txt_timereport.Disabled = True
        Else
            btnPrint.Visible = False
        End If

        ' Runs on every request, postbacks included, so tab visibility is worked out again each
        ' time from the user's menu rights.
        LoadSpecificMenu()

    End Sub

    ''' <summary>
    ''' Both the date and the time of the incident, and both of the report, must be non-empty before
    ''' Save runs. Each missing pair shows its own warning and stops. Text format is not checked
    ''' here; parsing happens in Save.
    ''' </summary>
    Protected Sub btnsave_Click(sender As Object, e As EventArgs) Handles btnsave.Click

        If txt_Dateofincdent.Value = "" Or txt_Timeofincenct.Value = "" Then
            RunScript("ShowError('Warning','Please enter date of incident and time');")
            Exit Sub
        End If
        If txt_datereport.Value = "" Or txt_timereport.Value = "" Then
            RunScript("ShowError('Warning','Please enter date of this report and time');")
            Exit Sub
        End If

        Save()
    End Sub

    ''' <summary>
    ''' Fills the DTO from the session codes and the form, then updates when the hidden serial is
    ''' set and inserts otherwise. Returns True whenever no exception is raised, even after a
    ''' warning or a failed update, and False only from the Catch block.
    ''' </summary>
    Private Function Save() As Boolean

        Dim objDto As New Cylaza.Mediware.CAS.Core.UnusualIncidentDto
        Dim objBLL As New Cylaza.Mediware.CAS.Domain.UnusualIncidentBLL
        Dim objGen As New GenFunction
        ' Counts how many of the eleven text and doctor fields are non-empty; the two date-times
        ' are not counted.
        Dim iexIndex As Integer = 0

        Try
            objDto.mh_code = Session("HoCode")
            objDto.US_Code = Session("UserCode")
            ' The date and time boxes are joined with one space to fit the single pattern passed
            ' below, so the time box needs hours, minutes and seconds to match HH:mm:ss.
            Dim DincidentDatatime As String = txt_Dateofincdent.Value & " " & txt_Timeofincenct.Value
            Dim DateTimeOfIncident As Date
            objGen.ConvertToDate(DincidentDatatime, DateTimeOfIncident, "dd/MM/yyyy HH:mm:ss")
            objDto.UID_DATEOFINCI = DateTimeOfIncident
            Dim DreportDatatime As String = txt_datereport.Value & " " & txt_timereport.Value
            Dim DateTimeOfReport As Date
            objGen.ConvertToDate(DreportDatatime, DateTimeOfReport, "dd/MM/yyyy HH:mm:ss")
            objDto.UID_DATEOFREPORT = DateTimeOfReport

            objDto.UIC_INCIDESC = txtar_Description.Value
            If objDto.UIC_INCIDESC <> "" Then iexIndex += 1
            objDto.UIC_INCIIMMREMACTTAKEN = txtar_Action.Value
            If objDto.UIC_INCIIMMREMACTTAKEN <> "" Then iexIndex += 1
            objDto.UIC_HSDOCODE = hidDoctor.Value
            If objDto.UIC_HSDOCODE <> "" Then iexIndex += 1
            objDto.UIC_REGIDOCODE = hidRegDoctor.Value
            If objDto.UIC_REGIDOCODE <> "" Then iexIndex += 1
            objDto.UIC_ATTSEDOCODE = hidAtteDoctor.Value
            If objDto.UIC_ATTSEDOCODE <> "" Then iexIndex += 1
            objDto.UIC_SRACTIONAPP = txtar_immediate.Value
            If objDto.UIC_SRACTIONAPP <> "" Then iexIndex += 1
            objDto.UIC_SRCAUSEINCI = txtar_causes.Value
            If objDto.UIC_SRCAUSEINCI <> "" Then iexIndex += 1
            objDto.UIC_SRINCIREPEATED = txtar_prevent.Value
            If objDto.UIC_SRINCIREPEATED <> "" Then iexIndex += 1
            objDto.UIC_SRINDRESPOSIBLE = txtar_serousness.Value
            If objDto.UIC_SRINDRESPOSIBLE <> "" Then iexIndex += 1
            objDto.UIC_SRFURCOMMENTS = txtar_futher.Value
            If objDto.UIC_SRFURCOMMENTS <> "" Then iexIndex += 1
            objDto.UIC_SRNUREDUCOMMENTS = txtar_comment.Value
            If objDto.UIC_SRNUREDUCOMMENTS <> "" Then iexIndex += 1

            ' With all eleven fields empty nothing is stored, even when both date-times are
            ' filled.
            If iexIndex > 0 Then
                ' A non-empty hidden serial means this report already exists, so it is updated
                ' rather than inserted again.
                If hdnuinslno.Value <> "" Then
                    objDto.UIN_SLNO = hdnuinslno.Value
                    If objBLL.Updateincdent(objDto) = True Then
                        RunScript("ShowError('Info','Data updated successfully')")
                    Else
                        RunScript("ShowError('Error','Data cannot able to save ')")
                    End If
                Else
                    ' An empty return is treated as failure. On success the new serial goes into
                    ' the hidden field, so the next save updates this row. Load_Reports then
                    ' reloads it, which locks the date and time inputs and shows Print.
                    Dim ReportSLNO As String = objBLL.SaveIncident(objDto)
                    If ReportSLNO <> "" Then
                        hdnuinslno.Value = ReportSLNO
                        Load_Reports()
                        RunScript("ShowError('Info','Data saved successfully')")
                    Else
                        RunScript("ShowError('Error','Failed to save report');")
                    End If
                End If
            Else
                RunScript("ShowError('Warning','Please enter details');")
            End If
            ' Reached after every branch above, including the warning and the failed update.
            Save = True
        Catch ex As Exception
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                        " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to save Unusual incident report');")
            Save = False
        End Try

    End Function

    ''' <summary>
    ''' The key joins the current time, down to the second, with a Rnd value. Two calls in the same
    ''' request therefore get different keys, and RegisterClientScriptBlock does not drop the second
    ''' one as a duplicate. With addScriptTag the script is wrapped in a jQuery document-ready
    ''' handler, so it runs after the page has loaded.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag = True Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If

        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

    Protected Sub btShow_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnShow.Click
        ' At least one of the two search dates is needed; with both empty, the results list is
        ' emptied before the warning.
        If txtSincdent.Value = "" And txtSreport.Value = "" Then
            rptReports.DataSource = Nothing
            rptReports.DataBind()
            RunScript("ShowError('Warning','Please enter date of incident or date of report');")
            Exit Sub
        Else : Show_IncdentReports()
            ' Dates() is queued to run once the refreshed page has loaded.
            RunScript("Dates();", True)
        End If
    End Sub

    ''' <summary>
    ''' Each search box is parsed with dd/MM/yyyy on its own, so one may be empty, and both values
    ''' go to GetIncdentReports.
    ''' </summary>
    Private Sub Show_IncdentReports()
        Dim objDto As New Cylaza.Mediware.CAS.Core.UnusualIncidentDto
        Dim objBLL As New Cylaza.Mediware.CAS.Domain.UnusualIncidentBLL
        Dim dtResult As New DataTable
        Dim objGen As New GenFunction
        Try

            Dim DateOfIncident As Date
            objGen.ConvertToDate(txtSincdent.Value, DateOfIncident, "dd/MM/yyyy")
            Dim DateOfReport As Date
            objGen.ConvertToDate(txtSreport.Value, DateOfReport, "dd/MM/yyyy")
            dtResult = objBLL.GetIncdentReports(DateOfIncident, DateOfReport)
            If dtResult.Rows.Count > 0 Then
                rptReports.DataSource = dtResult
            Else
                ' An empty string enumerates no characters, so binding it renders the repeater
                ' with no items.
                rptReports.DataSource = ""
            End If
            rptReports.DataBind()
        Catch ex As Exception
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                        " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' On failure the old results are cleared, so they are not left looking like the answer
            ' to this search.
            rptReports.DataSource = Nothing
            rptReports.DataBind()
            RunScript("ShowError('Error','Failed to search Unusual incident reports');")
        End Try
    End Sub

    ''' <summary>
    ''' Clear runs first so that columns the loaded row leaves null show blank rather than keeping
    ''' values from the previous report. The load uses whatever serial the hidden field holds on
    ''' this postback.
    ''' </summary>
    Protected Sub btnLoad_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoad.Click
        Clear()
        Load_Reports()
    End Sub

    Protected Sub btnNew_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnNew.Click
        ' Emptying the serial makes the next save insert a new report; Clear then unlocks the date
        ' and time inputs and hides Print.
        hdnuinslno.Value = ""
        Clear()
    End Sub

    ''' <summary>
    ''' Fetches the report for the hidden serial and fills the controls from the first row only.
    ''' Each column is skipped when it is DBNull, which leaves that control's current value in
    ''' place. When no row comes back the serial is emptied and a warning is shown. Exceptions are
    ''' only logged; the user sees no message.
    ''' </summary>
    Private Sub Load_Reports()
        Dim objDto As New Cylaza.Mediware.CAS.Core.UnusualIncidentDto
        Dim objBLL As New Cylaza.Mediware.CAS.Domain.UnusualIncidentBLL
        Dim dt As New DataTable
        Dim objGen As New GenFunction
        Try
            dt = objBLL.LoadReports(hdnuinslno.Value)
            If dt.Rows.Count > 0 Then
                If Not IsDBNull(dt.Rows(0).Item("UIN_SLNO")) Then
                    hdnuinslno.Value = CType(dt.Rows(0).Item("UIN_SLNO"), String)
                End If
                If Not IsDBNull(dt.Rows(0).Item("UID_DATEOFINCI")) Then
                    txt_Dateofincdent.Value = objGen.GetDateString(CType(dt.Rows(0).Item("UID_DATEOFINCI"), Date), "dd/MM/yyyy")
                    txt_Timeofincenct.Value = objGen.GetDateString(CType(dt.Rows(0).Item("UID_DATEOFINCI"), Date), "HH:mm:ss")
                End If
                If Not IsDBNull(dt.Rows(0).Item("UID_DATEOFREPORT")) Then
                    txt_datereport.Value = objGen.GetDateString(CType(dt.Rows(0).Item("UID_DATEOFREPORT"), Date), "dd/MM/yyyy")
                    txt_timereport.Value = objGen.GetDateString(CType(dt.Rows(0).Item("UID_DATEOFREPORT"), Date), "HH:mm:ss")
                End If
                If Not IsDBNull(dt.Rows(0).Item("UIC_INCIDESC")) Then
                    txtar_Description.Value = CType(dt.Rows(0).Item("UIC_INCIDESC"), String)
                End If
                If Not IsDBNull(dt.Rows(0).Item("UIC_INCIIMMREMACTTAKEN")) Then
                    txtar_Action.Value = CType(dt.Rows(0).Item("UIC_INCIIMMREMACTTAKEN"), String)
                End If


                ' The display name and its code are set as a pair, and the name column alone
                ' decides whether either is read.
                If Not IsDBNull(dt.Rows(0).Item("Hsdoc")) Then
                    txtDoctor.Value = CType(dt.Rows(0).Item("Hsdoc"), String)
                    hidDoctor.Value = CType(dt.Rows(0).Item("UIC_HSDOCODE"), String)
                End If
                If Not IsDBNull(dt.Rows(0).Item("Registrar")) Then
                    txtRegDoctor.Value = CType(dt.Rows(0).Item("Registrar"), String)
                    hidRegDoctor.Value = CType(dt.Rows(0).Item("UIC_REGIDOCODE"), String)
                End If
                If Not IsDBNull(dt.Rows(0).Item("Physician")) Then
                    txtAtteDoctor.Value = CType(dt.Rows(0).Item("Physician"), String)
                    hidAtteDoctor.Value = CType(dt.Rows(0).Item("UIC_ATTSEDOCODE"), String)
                End If
                If Not IsDBNull(dt.Rows(0).Item("UIC_SRACTIONAPP")) Then
                    txtar_immediate.Value = CType(dt.Rows(0).Item("UIC_SRACTIONAPP"), String)
                End If
                If Not IsDBNull(dt.Rows(0).Item("UIC_SRCAUSEINCI")) Then
                    txtar_causes.Value = CType(dt.Rows(0).Item("UIC_SRCAUSEINCI"), String)
                End If
                If Not IsDBNull(dt.Rows(0).Item("UIC_SRINCIREPEATED")) Then
                    txtar_prevent.Value = CType(dt.Rows(0).Item("UIC_SRINCIREPEATED"), String)
                End If
                If Not IsDBNull(dt.Rows(0).Item("UIC_SRINDRESPOSIBLE")) Then
                    txtar_serousness.Value = CType(dt.Rows(0).Item("UIC_SRINDRESPOSIBLE"), String)
                End If
                If Not IsDBNull(dt.Rows(0).Item("UIC_SRFURCOMMENTS")) Then
                    txtar_futher.Value = CType(dt.Rows(0).Item("UIC_SRFURCOMMENTS"), String)
                End If
                If Not IsDBNull(dt.Rows(0).Item("UIC_SRNUREDUCOMMENTS")) Then
                    txtar_comment.Value = CType(dt.Rows(0).Item("UIC_SRNUREDUCOMMENTS"), String)
                End If
                ' Once a report is shown, the search panel is hidden.
                objGen.RunScript(Me, " $('#divBillSearh').css('display','none');", False)
            Else
                ' Emptying the serial for an unknown id makes a later save insert a new report
                ' instead of updating a missing one.
                hdnuinslno.Value = ""
                objGen.RunScript(Me, "ShowError('Warning', 'Report id not valid');", True)
            End If
            ' Repeats the rule from Page_Load, because button handlers call this after Page_Load
            ' has applied it to the earlier hidden value.
            If hdnuinslno.Value <> "" Then
                btnPrint.Visible = True
                txt_Dateofincdent.Disabled = True
                txt_Timeofincenct.Disabled = True
                txt_datereport.Disabled = True
                txt_timereport.Disabled = True
            Else
                btnPrint.Visible = False
            End If

        Catch ex As Exception
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                        " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the menu rows for the session's hospital code, user code and user name. The tab and
    ''' the REMARK control are shown only when a row has CMENU_UNIQUEID equal to REMARK. On an
    ''' exception both keep their current visibility and False is returned; Page_Load ignores the
    ''' result.
    ''' </summary>
    Private Function LoadSpecificMenu() As Boolean

        Dim objMenuBLL As New Cylaza.Mediware.CAS.Domain.MenuBLL
        Dim dtMenuAcces As New DataTable

        Try

            dtMenuAcces = objMenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "NS", "S", "")

            If dtMenuAcces.Rows.Count > 0 Then

                ' Both controls use the same test, so they are always shown or hidden together.
                tab_2_contents.Visible = IIf(dtMenuAcces.Select("CMENU_UNIQUEID='REMARK'", "").Count = 0, False, True)
                REMARK.Visible = IIf(dtMenuAcces.Select("CMENU_UNIQUEID='REMARK'", "").Count = 0, False, True)
            Else
                tab_2_contents.Visible = False
                REMARK.Visible = False
            End If
            Return True
        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                            " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ' The doctors of the doctor master whose name holds that text, for the Doctor, Registrar and Physician boxes.
    <System.Web.Services.WebMethod()> _
    Public Shared Function GetDoctors(ByVal name As String) As Object
        Dim objBLL As New Cylaza.Mediware.CAS.Domain.UnusualIncidentBLL
        ' Shared and marked as a web method, so client script can call it without a postback. Each
        ' row becomes an object with code and name members, and the array of these goes back to
        ' the caller.
        Return (From row As DataRow In objBLL.GetDoctors(name).Rows Select New With {.code = row("do_code"), .name = row("do_name")}).ToArray()
    End Function

    ''' <summary>
    ''' Blanks every entry box and hidden doctor code, unlocks the four date and time inputs and
    ''' hides Print. It leaves the hidden serial alone, so each caller decides whether the page
    ''' still points at a stored report.
    ''' </summary>
    Private Sub Clear()

        txt_Dateofincdent.Value = ""
        txt_Timeofincenct.Value = ""
        txt_datereport.Value = ""
        txt_timereport.Value = ""
        txtar_Description.Value = ""
        txtar_Action.Value = ""
        txtDoctor.Value = ""
        hidDoctor.Value = ""
        txtRegDoctor.Value = ""
        hidRegDoctor.Value = ""
        txtAtteDoctor.Value = ""
        hidAtteDoctor.Value = ""
        txtar_immediate.Value = ""
        txtar_causes.Value = ""
        txtar_prevent.Value = ""
        txtar_serousness.Value = ""
        txtar_futher.Value = ""
        txtar_comment.Value = ""
        btnPrint.Visible = False
        txt_Dateofincdent.Disabled = False
        txt_Timeofincenct.Disabled = False
        txt_datereport.Disabled = False
        txt_timereport.Disabled = False
    End Sub
End Class
