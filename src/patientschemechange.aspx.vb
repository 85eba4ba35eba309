Imports System.Web
Imports System.Web.UI

Public Class PatientSchemeChange
    Inherits System.Web.UI.Page

    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    Protected WithEvents hidOpnKey As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtPatient As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents divScheme As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hidSchemeCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnVisitNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtScheme As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hdnschemecode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents tdLabelValidFrom As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents txtvalidFrom As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents tdValidFrom As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdLabelValidTo As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents txtValidTo As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents tdValidTo As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents lblPatName As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblAddress As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblMobile As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents btnAddScheme As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnRemove As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Public Shared _decimalCount As Decimal = 2
    Dim _genFun As New GenFunction
    Private _SettingsBLL As New Cylaza.Mediware.CAS.Domain.SettingsBLL
    ''' <summary>
    ''' Filled only on the first, non-postback request. On postbacks it stays the default instance
    ''' built here.
    ''' </summary>
    Dim _HospSettingDto As New Cylaza.Mediware.CAS.Core.HospitalSettingsDto

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Runs on every request, postbacks included, before any other page work.
            _genFun.CheckSession()
            If Not IsPostBack Then
                _HospSettingDto = _SettingsBLL.GetHospitalSettings()

                ' Request's default indexer searches the query string, form, cookies and server
                ' variables, so SetValidity can arrive by any of them. The button handlers repeat
                ' this same test.
                If Request("SetValidity") = "Y" Then
                    tdValidFrom.Visible = True
                    tdValidTo.Visible = True
                    tdLabelValidFrom.Visible = True
                    tdLabelValidTo.Visible = True
                End If
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a financial-year label from the server date and the configured first month. For
    ''' example, with first month 4 and a date in May 2024, Month 5 &gt;= 4 gives "24" &amp; "25" =
    ''' "2425". In February 2024 it gives "23" &amp; "24" = "2324". With first month 1 it returns
    ''' the four-digit year, "2024".
    ''' </summary>
    Private Function GetFinYear() As String
        Dim OPAdvanceBLL As New Cylaza.Mediware.CAS.Domain.OPAdvanceBLL
        Dim OPPettyCashBLL As New Cylaza.Mediware.CAS.Domain.OPPettyCashBLL
        Dim result As String
        Dim currentdate As DateTime
        Dim fmonth As Integer
        result = ""

        Try
            currentdate = OPPettyCashBLL.GetDate
            fmonth = OPAdvanceBLL.GetHON_FMONTH()

            If fmonth = 1 Then
                ' The Integer year is converted implicitly to String here.
                result = currentdate.Year
            Else
                If currentdate.Month >= fmonth Then
                    result = currentdate.ToString("yy") + (Convert.ToInt64(currentdate.ToString("yy")) + 1).ToString()
                Else
                    result = (Convert.ToInt64(currentdate.ToString("yy")) - 1).ToString() + currentdate.ToString("yy")
                End If
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' On any failure the caller receives Nothing, not an empty string, so callers must
            ' test for Nothing.
            result = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' The key joins a timestamp with Rnd's next value. Two scripts registered in the same request
    ''' therefore get distinct keys, and the second is not dropped as a duplicate. Going through
    ''' ScriptManager means the block is also emitted on partial UpdatePanel postbacks.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String)
        ScriptManager.RegisterClientScriptBlock(Me,
                                                Me.[GetType](),
                                                DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500),
                                                Script, True)
    End Sub

    ''' <summary>
    ''' Page methods must be Shared, so the method has no page instance and no access to the
    ''' controls. Every result therefore goes back in the dictionary for client script to apply. A
    ''' missing "patno", "visitdate" or "hocode" key throws, and the method returns Nothing.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    Public Shared Function GetPatientDetails(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim _returnData As New Dictionary(Of String, String)

        Dim genFunction As New GenFunction
        Dim patientBLL As New Cylaza.Mediware.CAS.Domain.PatientBLL
        Dim patientSchemeTable As New DataTable

        Dim schemeVisit As String = ""
        Dim registrationBLL As New Cylaza.Mediware.CAS.Domain.RegistrationBLL
        Dim patSchemeTable As New DataTable
        Try

            Dim patientNumber As String = paramData("patno")
            Dim visitDate As String = paramData("visitdate")
            Dim hocode As String = paramData("hocode")

            ' An empty string from the conversion means the number could not be resolved to a
            ' patient. The lookup stops there with "Invalid Patient".
            patientNumber = patientBLL.PatientNumberConvert(patientNumber)
            If patientNumber.Length = 0 Then
                _returnData.Add("message", "Invalid Patient")
                Return _returnData
            End If
            Dim expiredpatient As String = ""
            expiredpatient = registrationBLL.CheckDeathOfPatient(patientNumber, 0)
            ' Any result other than "0" is treated as a deceased patient, and the lookup stops
            ' before scheme data is read.
            If expiredpatient <> "0" Then
                _returnData.Add("message", "Patient expired!.")
                Return _returnData
            End If
            patientSchemeTable = patientBLL.GetPatientScheme(patientNumber, visitDate)
            If Not patientSchemeTable Is Nothing AndAlso patientSchemeTable.Rows.Count > 0 Then
                Dim patientDataRow As DataRow = patientSchemeTable.Rows(0)

                _returnData.Add("patientNo", patientNumber)
                ' An empty "message" is how a successful lookup is signalled. Every failure path
                ' sets a non-empty message instead.
                _returnData.Add("message", "")
                _returnData.Add("PatientName", patientDataRow("PTC_PTNAME").ToString())
                _returnData.Add("Address", patientDataRow("ADDRESS").ToString())
                _returnData.Add("Mobile", patientDataRow("PTC_MOBILE").ToString())
                _returnData.Add("Scheme", patientDataRow("SCC_DESC").ToString())
                _returnData.Add("SchemeCode", patientDataRow("SC_CODE").ToString())

                For Each _patSchemeRow As DataRow In patientSchemeTable.Rows()
                    ' Joins VSC_SLNO from every returned row. For example, rows with 12 and 15
                    ' yield "12,15". The name, address and scheme fields above come from the first
                    ' row only.
                    schemeVisit = IIf(schemeVisit.Length > 0, schemeVisit & ",", "") & _patSchemeRow("VSC_SLNO").ToString()
                Next
                _returnData.Add("VisitNo", schemeVisit)
                ' Validity dates come from the pay-scheme record for the first row's scheme code
                ' and the given hospital code.
                patSchemeTable = patientBLL.GetPatientPayScheme(patientNumber, patientDataRow("SC_CODE").ToString(), hocode)
                If Not patSchemeTable Is Nothing AndAlso patSchemeTable.Rows.Count > 0 Then
                    ' If the stored valid-from is DBNull, neither ValidFrom nor ValidTo is added.
                    ' Valid-to is read only when valid-from is present.
                    If Not IsDBNull(patSchemeTable.Rows(0)("Ptd_Validfrom")) Then
                        Dim _validfrom As String = genFunction.GetDateString(patSchemeTable.Rows(0)("Ptd_Validfrom"), "dd/MM/yyyy")
                        _returnData.Add("ValidFrom", _validfrom)
                        Dim _validto As String = genFunction.GetDateString(patSchemeTable.Rows(0)("Ptd_Validto"), "dd/MM/yyyy")
                        _returnData.Add("ValidTo", _validto)
                    End If
                Else
                    ' With no pay-scheme record, a one-year default is offered. For example, today
                    ' 15/05/2024 yields 15/05/2024 to 15/05/2025. InvariantCulture keeps "/" as
                    ' the separator whatever the server culture.
                    Dim _currentDate As DateTime = DateTime.Now.Date
                    _returnData.Add("ValidFrom", _currentDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
                    _returnData.Add("ValidTo", _currentDate.AddYears(1).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
                End If
                Return _returnData
            Else
                _returnData.Add("message", "Invalid Patient")
                Return _returnData
            End If
        Catch ex As Exception
            genFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return Nothing
        End Try
    End Function

    Protected Sub btnAddScheme_ServerClick(sender As Object, e As EventArgs) Handles btnAddScheme.ServerClick
        Dim genFunction As New GenFunction
        Dim patientBLL As New Cylaza.Mediware.CAS.Domain.PatientBLL
        Dim patientSchemeDTO As New Cylaza.Mediware.CAS.Core.ChangePatientDTO


        Try
            If txtPatient.Value = "" Then
                genFunction.RunScript(Me, "ShowError('Warning','Enter Patient Number');", True)
                txtPatient.Focus()
                Exit Sub
            End If
            ' Both the patient number and a chosen scheme are required before anything is saved.
            If hdnschemecode.Value = "" Then
                genFunction.RunScript(Me, "ShowError('Warning','Choose valid scheme');", True)
                ' Reloads the patient's name, address, mobile and current scheme onto the page, so
                ' they are shown again after the warning.
                GetPatient(txtPatient.Value.Trim())
                txtScheme.Focus()
                Exit Sub
            End If
            ' When no current scheme is known, PrevSchemeCode is left at the DTO's default.
            If hidSchemeCode.Value <> "" Then
                patientSchemeDTO.PrevSchemeCode = hidSchemeCode.Value.Trim
            End If

            patientSchemeDTO.PatientNo = txtPatient.Value.Trim
            patientSchemeDTO.SchemeCode = hdnschemecode.Value.Trim
            patientSchemeDTO.VisitNo = hdnVisitNo.Value.Trim
            Dim isAllowEditSch As Boolean = False

            ' Validity dates are read only in SetValidity mode. An empty box is skipped, leaving
            ' that date at whatever the DTO holds.
            If Request("SetValidity") = "Y" Then
                isAllowEditSch = True
                If txtvalidFrom.Value <> "" Then
                    genFunction.ConvertToDate(txtvalidFrom.Value, patientSchemeDTO.Validfrom, "dd/MM/yyyy")
                End If
                If txtValidTo.Value <> "" Then
                    genFunction.ConvertToDate(txtValidTo.Value, patientSchemeDTO.Validto, "dd/MM/yyyy")
                End If
            End If
            ' Only a True result clears the form. False and exceptions both show the same failure
            ' message and keep the entered values for another attempt.
            If patientBLL.ChangePatientScheme(patientSchemeDTO, isAllowEditSch) Then
                genFunction.RunScript(Me, "ShowError('Info','Scheme Changed');", False)
                ClearData()
            Else
                genFunction.RunScript(Me, "ShowError('Error','Failed to change scheme');", False)
            End If

        Catch ex As Exception
            genFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            genFunction.RunScript(Me, "ShowError('Error','Failed to change scheme');", False)
        End Try
    End Sub
    ''' <summary>
    ''' Empties the patient, label, scheme and visit fields. Each button handler then rejects the
    ''' next click until a patient is loaded again. The validity boxes are not touched.
    ''' </summary>
    Public Sub ClearData()
        txtPatient.Value = String.Empty
        txtScheme.Value = String.Empty
        hidSchemeCode.Value = String.Empty
        hdnschemecode.Value = String.Empty
        lblPatName.InnerText = String.Empty
        lblAddress.InnerText = String.Empty
        lblMobile.InnerText = String.Empty
        hdnVisitNo.Value = String.Empty
        divScheme.InnerText = String.Empty
    End Sub

    ''' <summary>
    ''' Removal works on the current scheme only. hidSchemeCode is sent as both SchemeCode and
    ''' PrevSchemeCode, and hdnschemecode is not read.
    ''' </summary>
    Protected Sub btnRemove_ServerClick(sender As Object, e As EventArgs) Handles btnRemove.ServerClick
        Dim genFunction As New GenFunction
        Dim patientBLL As New Cylaza.Mediware.CAS.Domain.PatientBLL
        Dim patientSchemeDTO As New Cylaza.Mediware.CAS.Core.ChangePatientDTO



        Try
            If txtPatient.Value = "" Then
                genFunction.RunScript(Me, "ShowError('Warning','Enter Patient Number');", False)
                txtPatient.Focus()
                Exit Sub
            End If
            ' Without a current scheme code there is nothing to remove, so the handler stops and
            ' returns focus to the patient box.
            If hidSchemeCode.Value = "" Then
                genFunction.RunScript(Me, "ShowError('Warning','No valid scheme found for this patient');", False)
                txtPatient.Focus()
                Exit Sub
            End If

            patientSchemeDTO.PatientNo = txtPatient.Value.Trim
            patientSchemeDTO.SchemeCode = hidSchemeCode.Value.Trim
            patientSchemeDTO.VisitNo = hdnVisitNo.Value.Trim
            patientSchemeDTO.PrevSchemeCode = hidSchemeCode.Value.Trim

            Dim isAllowEditSch As Boolean = False
            ' The same SetValidity flag as in the add handler, but no dates are collected for
            ' removal.
            If Request("SetValidity") = "Y" Then
                isAllowEditSch = True
            End If

            If patientBLL.RemovePatientScheme(patientSchemeDTO, isAllowEditSch) Then
                genFunction.RunScript(Me, "ShowError('Info','Scheme Removed');", False)
                ClearData()
            Else
                genFunction.RunScript(Me, "ShowError('Error','Failed to change scheme');", False)
            End If

        Catch ex As Exception
            genFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            genFunction.RunScript(Me, "ShowError('Error','Failed to change scheme');", False)
        End Try
    End Sub

    ''' <summary>
    ''' A server-side counterpart of GetPatientDetails that writes straight into the controls. It
    ''' always uses today's date and does no expiry check. It does not set visit numbers or validity
    ''' dates.
    ''' </summary>
    Public Sub GetPatient(ByVal patientNo As String)

        Dim genFunction As New GenFunction
        Dim patientBLL As New Cylaza.Mediware.CAS.Domain.PatientBLL
        Dim patientSchemeTable As New DataTable
        Dim schemeVisit As String = ""
        Dim currentDate As DateTime = DateTime.Now.Date
        Try
            ' A Nothing argument would fail on Length here, which the catch below logs.
            If patientNo.Length = 0 Then
                Exit Sub
            End If
            patientSchemeTable = patientBLL.GetPatientScheme(patientNo, currentDate)
            ' When no row is found, the labels and hidden fields keep their previous values.
            If Not patientSchemeTable Is Nothing AndAlso patientSchemeTable.Rows.Count > 0 Then
                Dim patientDataRow As DataRow = patientSchemeTable.Rows(0)
                lblPatName.InnerText = patientDataRow("PTC_PTNAME").ToString()
                lblAddress.InnerText = patientDataRow("ADDRESS").ToString()
                lblMobile.InnerText = patientDataRow("PTC_MOBILE").ToString()
                divScheme.InnerText = patientDataRow("SCC_DESC").ToString()
                hidSchemeCode.Value = patientDataRow("SC_CODE").ToString()
                ' A DBNull SC_CODE becomes "" in hidSchemeCode above, and Remove is disabled
                ' because there is no scheme to take away.
                If Not IsDBNull(patientDataRow("SC_CODE")) Then
                    btnRemove.Disabled = False
                Else
                    btnRemove.Disabled = True
                End If

            End If


        Catch ex As Exception
            genFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
