' Lists inpatients for discharge billing, filtered by patient number, name and bill date. Every
' grid refresh runs through LoadPatients: first load, search, clear and paging all call it.
' LoadPatients normalises the patient number, parses the bill date and binds the query result to
' grdPatients. A shared page method lets client script trigger a discharge-bill-ready SMS and
' returns a one-letter status. RowDataBound puts the header and pager rows into thead and tfoot.
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web.Configuration
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware
Imports Cylaza.Mediware.CAS

Partial Class IP_IPDischargeList
    Inherits System.Web.UI.Page
    Dim _GenFun As New GenFunction


    ''' <summary>
    ''' An empty message clears and hides divMessage. Otherwise the message is shown and, unless
    ''' bAutoHide is False, fades out after 6000 ms. The key joins a second-resolution timestamp
    ''' with Rnd, so several blocks registered in one request get distinct keys and are all emitted.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim sScript = ""
        If sMessage = "" Then
            sScript &= "$('#divMessage').html('').hide();"
        Else
            sScript &= "$('#divMessage').html('" & sMessage & "');"
            sScript &= "$('#divMessage').show();"
            If bAutoHide Then
                sScript &= "$('#divMessage').delay(6000).fadeOut('slow');"
            End If
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(500), sScript, True)
    End Sub

    ''' <summary>
    ''' With addScriptTag the script is wrapped in a document-ready handler, so it runs only after
    ''' the page's elements exist. The key is built the same way as in ShowMessage.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag = True Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The session check runs on every request, postbacks included, before any control is
            ' read.
            Me._GenFun.CheckSession()
            If Not IsPostBack Then
                ' On the first request the bill date defaults to today. It is written in
                ' dd/MM/yyyy with the invariant culture, the same format LoadPatients parses.
                txtBillDate.Value = DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)

                LoadPatients()
            End If
        Catch ex As Exception
            Me._GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex)
        End Try
    End Sub

    Protected Sub grdPatients_PageIndexChanging(sender As Object, e As GridViewPageEventArgs) Handles grdPatients.PageIndexChanging
        ' The new index must be set before rebinding, because LoadPatients re-queries and rebinds
        ' the whole grid.
        grdPatients.PageIndex = e.NewPageIndex
        LoadPatients()
    End Sub

#Region "Methods"
    Private Sub LoadPatients()
        Dim _IPAdmissionBLL As New Cylaza.Mediware.CAS.Domain.IPAdmissionBLL()
        Dim dtDischargePatients As New DataTable
        Dim dtBillDate As DateTime
        Dim sPatientNo As String = ""
        Dim _GenFun As New GenFunction()
        Dim _objPatientBLL = New Cylaza.Mediware.CAS.Domain.PatientBLL()

        Try
            ' A typed patient number is passed through PatientNumberConvert. An empty result
            ' counts as invalid: a warning is shown and the method returns without querying.
            If txtPatientNo.Value <> "" Then
                sPatientNo = _objPatientBLL.PatientNumberConvert(txtPatientNo.Value.Trim())
                If sPatientNo.Length > 0 Then
                    txtPatientNo.Value = sPatientNo
                    ' The converted number is written both to the server control and, through
                    ' script, to the client field, so the two agree after the postback.
                    RunScript("$('#txtPatientNo').val('" + sPatientNo + "');")
                Else
                    RunScript("ShowError('Warning','Invalid Patient No')")
                    txtPatientNo.Focus()
                    Exit Sub
                End If
            End If

            ' An empty bill date only raises a warning. Execution continues and dtBillDate keeps
            ' its default DateTime value for the query.
            If txtBillDate.Value <> "" Then
                _GenFun.ConvertToDate(txtBillDate.Value, dtBillDate, "dd/MM/yyyy")
            Else
                RunScript("ShowError('Warning','Enter Bill Date')")
                txtBillDate.Focus()
            End If

            ' sPatientNo is empty when the box was blank, and the name filter is trimmed.
            dtDischargePatients = _IPAdmissionBLL.LoadDisBillPatients(sPatientNo, txtPatName.Value.Trim(), dtBillDate)
            grdPatients.DataSource = dtDischargePatients
            grdPatients.DataBind()
        Catch ex As Exception
            _GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex)
        End Try
    End Sub

#End Region

#Region "Control Events"
    Protected Sub btnSearch_ServerClick(sender As Object, e As EventArgs) Handles btnSearch.ServerClick
        LoadPatients()
    End Sub


#End Region

#Region "Pagemethods"
    ''' <summary>
    ''' Returns "T" when the SMS call yields True and "F" for any other value. It returns "E" when
    ''' the call returns Nothing or anything throws, including a paramData without the "dmcslno"
    ''' key. _resStatus is an Object, so the comparison with True is late-bound.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function SendSMSDisBillReady(ByVal paramData As Dictionary(Of String, String)) As String
        Dim _Status As String = ""
        Dim _GenFun As New GenFunction
        Dim _resStatus As Object
        Dim _IPAdmissionBLL As New Cylaza.Mediware.CAS.Domain.IPAdmissionBLL

        Try
            ' Checking the Validation for Call Session...
            _GenFun.CheckSession()
            _resStatus = _IPAdmissionBLL.SendSMSWhenDisBillReady(paramData("dmcslno"))
            If IsNothing(_resStatus) Then
                _Status = "E"
            Else
                If _resStatus = True Then
                    _Status = "T"
                Else
                    _Status = "F"
                End If
            End If
        Catch ex As Exception
            _GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex)
            _Status = "E"
        End Try

        Return _Status
    End Function


#End Region

    ''' <summary>
    ''' Resets the filters to the same defaults as the first load and reloads. The grid's current
    ''' page index is left unchanged.
    ''' </summary>
    Protected Sub btnClear_ServerClick(sender As Object, e As EventArgs) Handles btnClear.ServerClick
        txtPatientNo.Value = String.Empty
        txtBillDate.Value = DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        txtPatName.Value = String.Empty
        LoadPatients()
    End Sub

    Protected Sub grdPatients_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grdPatients.RowDataBound
        ' This runs for every bound row, the pager rows included; it places the header and top pager
        ' in thead and the bottom pager in tfoot. The bottom pager is bound before the grid holds it
        ' as BottomPagerRow, so it is reached through e.Row.
        grdPatients.UseAccessibleHeader = True
        If Not IsNothing(grdPatients.HeaderRow) Then
            grdPatients.HeaderRow.TableSection = TableRowSection.TableHeader
        End If
        If Not IsNothing(grdPatients.TopPagerRow) Then
            grdPatients.TopPagerRow.TableSection = TableRowSection.TableHeader
        End If
        If e.Row.RowType = DataControlRowType.Pager AndAlso e.Row IsNot grdPatients.TopPagerRow Then
            e.Row.TableSection = TableRowSection.TableFooter
        End If
    End Sub
End Class
