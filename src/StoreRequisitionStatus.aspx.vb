Imports System.Web
Imports System.Web.UI
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.UI.WebControls

Partial Class Indent_StoreRequisitionStatus
    Inherits System.Web.UI.Page
    Dim objGenFun As New GenFunction
    ''' <summary>
    ''' Page-level table that FillRpt fills and binds; the export handlers each declare their own
    ''' local _dt, which hides this field inside those methods.
    ''' </summary>
    Dim _dt As New DataTable
    Private strFdate As String
    Private strTdate As String
    ''' <summary>
    ''' Number of rows from the last outlet lookup; zero makes fillComboOutlet disable and empty the
    ''' outlet list.
    ''' </summary>
    Private outletCount As Integer
    Private Fdate As Date
    Private Tdate As Date
    ''' <summary>
    ''' Hospital code sent to the outlet and status queries. fillComboOutlet sets it only when given
    ''' a non-empty code, and FillRpt resets it from the clinic selection. Like all fields here it
    ''' starts fresh on each request, because ASP.NET builds a new page instance per request.
    ''' </summary>
    Private ot_mhcode As String
    ''' <summary>
    ''' Page_Load checks the session first and does the setup only on the first load; postbacks keep
    ''' their control values through view state. The DateShow script is registered on every request,
    ''' postbacks included.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            objGenFun.CheckSession()
            If Not IsPostBack Then
                ' The default range is the last seven days through today, written as dd/MM/yyyy,
                ' the same pattern FillRpt parses back into dates.
                txtFDate.Value = Format(Date.Today.AddDays(-7), "dd/MM/yyyy")
                txtTDate.Value = Format(Date.Today, "dd/MM/yyyy")
                fillComboOutlet(Session("HoCode"))
                ' Loads the user's menu rights; the clinic selector is offered only when one of
                ' the returned rows has CMENU_UNIQUEID equal to ALLOW_MULTICLINIC.
                Dim dtCmenu As DataTable = New MenuBLL().GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "IT", "S", "")

                If (dtCmenu.Select("CMENU_UNIQUEID='ALLOW_MULTICLINIC'").Length > 0) Then

                    ' Outlets for the session hospital are already bound, so after the clinic list
                    ' is built both selections are restored from session values.
                    fillcombo()
                    ddlClinic.SelectedValue = Session("HoCode")
                    ddlOutlet.SelectedValue = Session("IndentOutletCode")
                Else
                    ' Without that right, the clinic and outlet selectors and their spans are
                    ' hidden. If the clinic list then has no items, its SelectedIndex is -1 and
                    ' FillRpt sends an empty hospital code.
                    Span3.Visible = False
                    Span1.Visible = False
                    ddlClinic.Visible = False
                    ddlOutlet.Visible = False
                End If
                ' Runs the report once with the default dates so the first view is already filled.
                FillRpt()
            End If
            objGenFun.RunScript(Me, "DateShow();", False)
        Catch ex As Exception
            ' Any failure is logged with the method name and raw URL, and the user sees only a
            ' generic error box.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, String.Empty, String.Empty)
            objGenFun.RunScript(Me, "ShowError('Error','Unable to load the page');", True)
        End Try

    End Sub
    Public Sub fillcombo()
        Dim ot_param As String
        Try
            Dim dtMh As New DataTable
            Dim mc_code As String
            Dim i As Integer
            mc_code = ""
            ot_param = ""
            ' A blank code and a blank parameter are passed; what they select is decided inside
            ' GetMultiHospitalList.
            dtMh = New IndentBLL().GetMultiHospitalList(mc_code, ot_param, "")

            For i = 0 To dtMh.Rows.Count - 1
                ' Descriptions are proper-cased in the table before binding, e.g. "CITY CLINIC"
                ' becomes "City Clinic".
                dtMh.Rows(i)("Mhc_Desc") = StrConv(dtMh.Rows(i)("Mhc_Desc").ToString, VbStrConv.ProperCase)
            Next

            ddlClinic.DataSource = dtMh
            ddlClinic.DataTextField = "Mhc_Desc"
            ddlClinic.DataValueField = "Mh_Code"
            ddlClinic.DataBind()
            ' The placeholder is inserted after DataBind so it sits at index 0, which FillRpt
            ' reads as "no clinic chosen".
            ddlClinic.Items.Insert(0, "--Select--")
            ddlClinic.SelectedIndex = 0
            ddlClinic.SelectedValue = Session("HoCode")
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, String.Empty, String.Empty)

        End Try

    End Sub
    ''' <summary>
    ''' FillRpt is called from load, search and the hidden button. It checks the selections, turns
    ''' the outlet choice into a code, converts the dates, queries the status rows, binds the
    ''' repeater and shows the export buttons only when rows came back.
    ''' </summary>
    Public Sub FillRpt()


        ' Three cases: no selection (-1) gives an empty code, the placeholder (0) clears the grid,
        ' warns and stops, and any other choice gives its trimmed value.
        If ddlClinic.SelectedIndex = -1 Then
            ot_mhcode = ""

        ElseIf ddlClinic.SelectedIndex = 0 Then
            RptrStoreRequestTable.DataSource = New DataTable
            RptrStoreRequestTable.DataBind()
            objGenFun.RunScript(Me, "ShowError('Warning','Select a clinic');", True)
            ddlClinic.Focus()
            Exit Sub
        Else
            ot_mhcode = ddlClinic.SelectedItem.Value.Trim()

        End If

        ' A blank date stops the run before any query is made.
        If txtFDate.Value.Trim.Length = 0 Then
            objGenFun.RunScript(Me, "ShowError('Warning','Select from date');", True)
            txtFDate.Focus()
            Exit Sub
        End If
        If txtTDate.Value.Trim.Length = 0 Then
            objGenFun.RunScript(Me, "ShowError('Warning','Select to date');", True)
            txtTDate.Focus()
            Exit Sub
        End If
        Dim outletCode As String
        ' Index 0 is the "--All--" entry (or "--Select--" after a clinic reset), sent as "ALL".
        ' Index -1 means the list was emptied because there are no outlets and gives "". Otherwise
        ' the outlet's OU_CODE is sent.
        If ddlOutlet.SelectedIndex = 0 Then
            outletCode = "ALL"
        ElseIf ddlOutlet.SelectedIndex = -1 Then
            outletCode = ""
        Else
            outletCode = ddlOutlet.SelectedValue
        End If

        If txtFDate.Value = "" Then

            txtFDate.Value = Format(Date.Today.AddDays(-7), "dd/MM/yyyy")
        End If
        If txtTDate.Value = "" Then

            txtTDate.Value = Format(Date.Today, "dd/MM/yyyy")
        End If

        strFdate = txtFDate.Value
        strTdate = txtTDate.Value
        ' The text dates are parsed as dd/MM/yyyy, and the Fdate and Tdate fields are the values
        ' passed to the query below.
        If strFdate <> "" Then
            objGenFun.ConvertToDate(strFdate, Fdate, "dd/MM/yyyy")
        End If
        If strTdate <> "" Then
            objGenFun.ConvertToDate(strTdate, Tdate, "dd/MM/yyyy")
        End If
        If txtdocno.Value.Trim <> "" Then
            ' A document number is left-padded to six digits and written back to the box, e.g.
            ' "42" becomes "000042"; input of six or more characters stays unchanged.
            txtdocno.Value = txtdocno.Value.PadLeft(6, "0"c)
        End If
        _dt = New IndentBLL().GetRequisitionStoreStatus(Fdate, Tdate, outletCode, ot_mhcode, txtdocno.Value.Trim)
        ' When rows come back they are bound and both exports are shown. With no rows an empty
        ' table is bound, a warning appears and both export buttons are hidden.
        If _dt.Rows.Count > 0 Then

            RptrStoreRequestTable.DataSource = _dt
            RptrStoreRequestTable.DataBind()
            imgbtn_excel.Visible = True
            btnWord.Visible = True
            imgsearch.Focus()
        End If
        If _dt.Rows.Count = 0 Then

            RptrStoreRequestTable.DataSource = New DataTable
            objGenFun.RunScript(Me, "ShowError('Warning','No data found ');", True)
            RptrStoreRequestTable.DataBind()
            imgbtn_excel.Visible = False
            btnWord.Visible = False
            imgsearch.Focus()
        End If


    End Sub
    ''' <summary>
    ''' fillComboOutlet loads the outlets for the given hospital and the session user. With an empty
    ''' MhCode it reuses whatever ot_mhcode already holds in this request.
    ''' </summary>
    Public Sub fillComboOutlet(Optional ByVal MhCode As String = "")

        Try
            Dim dtOutlets As New DataTable
            Dim i As Integer
            If MhCode.Length > 0 Then
                ot_mhcode = MhCode

            End If
            dtOutlets = New IndentBLL().GetOutletList(ot_mhcode, Session("UserCode"), "")
            outletCount = dtOutlets.Rows.Count
            ' When no outlets are found the list is emptied and disabled, so its SelectedIndex
            ' becomes -1 and FillRpt sends an empty outlet code.
            If outletCount = 0 Then
                ddlOutlet.Enabled = False
                ddlOutlet.Items.Clear()
                imgsearch.Focus()
                Exit Sub
            End If
            For i = 0 To dtOutlets.Rows.Count - 1
                dtOutlets.Rows(i)("OUC_DESC") = StrConv(dtOutlets.Rows(i)("OUC_DESC").ToString, VbStrConv.ProperCase)
            Next

            ddlOutlet.Visible = True
            Span1.Visible = True
            ddlOutlet.DataSource = dtOutlets
            ddlOutlet.DataTextField = "OUC_DESC"
            ddlOutlet.DataValueField = "OU_CODE"
            ddlOutlet.DataBind()
            ' The "--All--" entry at index 0 is the choice FillRpt maps to "ALL".
            ddlOutlet.Items.Insert(0, "--All--")
            ddlOutlet.SelectedIndex = 0
            ddlOutlet.Focus()

        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, String.Empty, String.Empty)

        End Try

    End Sub
    ''' <summary>
    ''' Excel export, also fired by MsgButton. It renders the bound repeater to a string, then
    ''' writes the hospital header, a title, the grid markup and a footer with the user and time,
    ''' sent as an .xls attachment with the Excel content type so the HTML opens as a spreadsheet.
    ''' </summary>
    Protected Sub imgbtn_excel_Click(sender As Object, e As EventArgs) Handles imgbtn_excel.Click, MsgButton.Click
        Dim _dt As New DataTable
        Dim _dbBll As New InsuranceBLL
        Dim sb As New StringBuilder()
        Dim sw As New StringWriter(sb)
        Dim htw As HtmlTextWriter = New HtmlTextWriter(sw)
        Try
            ' The repeater is rendered into sw before anything is written, so its markup can be
            ' placed after the header lines. This rendering needs the VerifyRenderingInServerForm
            ' override below.
            RptrStoreRequestTable.RenderControl(htw)
            Response.AppendHeader("content-disposition", "attachment;filename=" + "RequisitionStatus.xls")

            _dt = _dbBll.GetHospitalDetails()

            If _dt.Rows.Count > 0 Then
                ' Only the first row of hospital details is used for the centred heading.
                Response.Write("<center><span style='color:Purple'><b>" & _dt.Rows(0).Item("hoc_name").ToString & "</b><br/>" & _dt.Rows(0).Item("Address").ToString & "<br />" & _dt.Rows(0).Item("hoc_phone").ToString & "</span></center><br>")
            End If
            ' The outlet name goes into the title only when a real outlet is chosen (index above
            ' 0); "--All--" adds nothing.
            Response.Write("<span style='color:Maroon'><b>" + "RequisitionStatus" + "</b>" & If(ddlOutlet.SelectedIndex > 0, " ( " & "Outlet : " & ddlOutlet.SelectedItem.Text & " ) ", "") & "<br /></span><br>")
            Response.Charset = ""
            Response.Cache.SetCacheability(HttpCacheability.NoCache)
            Response.ContentType = "application/vnd.ms-excel"
            Me.EnableViewState = False
            Response.Write(sw.ToString())
            Response.Write("<tr></tr>")
            Response.Write("<tr>")
            Response.Write("<td colspan='2'style='text-align: right;' >Printed User :</td>")
            Response.Write("<td colspan='3' style='text-align: Left;'>" & Session("UserName") & " </td>")
            Response.Write("<td colspan='2' style='text-align: right;'>" & "Date Time :" & "</td>")

            ' The timestamp shows abbreviated month, day, year, weekday name and 24-hour time with
            ' seconds.
            Response.Write("<td colspan='3' style='text-align: Left;'>" + Format(DateTime.Now(), "MMM d yyyy dddd HH:mm:ss") + "</td>")
            Response.Write("</tr>")
            ' Ending the response here stops the rest of the page lifecycle, so no normal page
            ' markup follows the exported content.
            HttpContext.Current.ApplicationInstance.CompleteRequest()
            Response.End()


        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, String.Empty, String.Empty)

        End Try
    End Sub
    ''' <summary>
    ''' Word export follows the same order as the Excel one, with a .doc file name and the msword
    ''' content type.
    ''' </summary>
    Protected Sub btnWord_Click(sender As Object, e As EventArgs) Handles btnWord.Click
        Dim _dt As New DataTable
        Dim _dbBll As New InsuranceBLL
        Dim sb As New StringBuilder()
        Dim sw As New StringWriter(sb)
        Dim htw As HtmlTextWriter = New HtmlTextWriter(sw)
        Try
            RptrStoreRequestTable.RenderControl(htw)
            Response.AppendHeader("content-disposition", "attachment;filename=" + "RequisitionStatus.doc")

            _dt = _dbBll.GetHospitalDetails()

            If _dt.Rows.Count > 0 Then
                Response.Write("<center><span style='color:Purple'><b>" & _dt.Rows(0).Item("hoc_name").ToString & "</b><br/>" & _dt.Rows(0).Item("Address").ToString & "<br />" & _dt.Rows(0).Item("hoc_phone").ToString & "</span></center><br>")
            End If
            Response.Write("<span style='color:Maroon'><b>" + "Requisition Status" + "</b> " & If(ddlOutlet.SelectedIndex > 0, " ( " & "Outlet : " & ddlOutlet.SelectedItem.Text & " ) ", "") & "<br /></span><br>")
            Response.Charset = ""
            Response.Cache.SetCacheability(HttpCacheability.NoCache)
            Response.ContentType = "application/msword"
            Me.EnableViewState = False
            Response.Write(sw.ToString())
            Response.Write("<tr>")
            Response.Write("<td colspan='2'style='text-align: right;' >Printed User :</td>")
            Response.Write("<td colspan='3' style='text-align: Left;'>" & Session("UserName") & " </td>")
            Response.Write("<td colspan='2' style='text-align: right;'>" & "Date Time :" & "</td>")

            Response.Write("<td colspan='3' style='text-align: Left;'>" + Format(DateTime.Now(), "MMM d yyyy dddd HH:mm:ss") + "</td>")
            Response.Write("</tr>")
            Response.End()


        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, String.Empty, String.Empty)

        End Try
    End Sub
    ''' <summary>
    ''' Re-runs FillRpt, then exports the text of hdn_value, not the repeater, as a Word document
    ''' named PendingPrerequestList.doc.
    ''' </summary>
    Protected Sub hidden_button_Click(sender As Object, e As EventArgs) Handles hidden_button.Click

        FillRpt()
        Dim _dt As New DataTable
        Dim _dbBll As New InsuranceBLL
        Dim sb As New StringBuilder()
        Dim sw As New StringWriter(sb)
        Dim htw As HtmlTextWriter = New HtmlTextWriter(sw)
        Try
            ' A Literal writes its Text unchanged, so the hidden field's content becomes the
            ' document body as it is.
            Dim ltrlt As Literal = New Literal()
            ltrlt.Text = hdn_value.Value
            ltrlt.RenderControl(htw)
            Response.AppendHeader("content-disposition", "attachment;filename=" + "PendingPrerequestList.doc")

            _dt = _dbBll.GetHospitalDetails()

            If _dt.Rows.Count > 0 Then
                Response.Write("<center><span style='color:Purple'><b>" & _dt.Rows(0).Item("hoc_name").ToString & "</b><br/>" & _dt.Rows(0).Item("Address").ToString & "<br />" & _dt.Rows(0).Item("hoc_phone").ToString & "</span></center><br>")
            End If
            Response.Write("<span style='color:Maroon'><b>" + "Requisition Status" + "</b><br /></span><br>")
            Response.Charset = ""
            Response.Cache.SetCacheability(HttpCacheability.NoCache)
            Response.ContentType = "application/msword"
            Me.EnableViewState = False
            Response.Write(sw.ToString())
            Response.Write("<br><span style='color:Purple;'>" & "Date and Time : " + Format(DateTime.Now(), "MMM d yyyy dddd HH:mm:ss") & "</span>")
            Response.Write("<br><span style='color:Purple;'>" & "Printed User : " & Session("UserName") & "</span>")
            Response.Write("<br><span style='color:Purple;'>" & "</span>")
            Response.End()
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, String.Empty, String.Empty)

        End Try
    End Sub
    ''' <summary>
    ''' Leaving this empty lets RenderControl render the repeater outside the usual server-form
    ''' check; without it the base method throws during the exports.
    ''' </summary>
    Public Overloads Overrides Sub VerifyRenderingInServerForm(control As Control)
    End Sub
    Protected Sub imgsearch_Click(sender As Object, e As EventArgs) Handles imgsearch.Click
        FillRpt()
    End Sub

    ''' <summary>
    ''' Re-enables the outlet list in case fillComboOutlet disabled it. A real clinic reloads its
    ''' outlets; the placeholder resets the list to "--Select--", and FillRpt then stops on the
    ''' clinic check before it uses the outlet.
    ''' </summary>
    Protected Sub ddlClinic_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlClinic.SelectedIndexChanged
        ddlOutlet.Enabled = True

        If ddlClinic.SelectedIndex > 0 Then
            fillComboOutlet(ddlClinic.SelectedValue)
        Else
            ddlOutlet.Items.Clear()
            ddlOutlet.Items.Insert(0, "--Select--")
            ddlOutlet.Focus()
        End If

    End Sub
End Class
