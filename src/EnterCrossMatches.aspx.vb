' Code-behind for a blood bank page that records a cross-match result for one blood request. On
' the first request it loads the user's default lab technician, menu rights, the request and
' patient details, the serological drop-down lists and the mandatory-field settings. On the save
' click it checks the form, builds a BloodBankCrossMatchEntryDto from visible and hidden fields
' and passes it to BloodBankBLL.InsertCrossMatchEntry, with an edit code when the page was opened
' with one. State carries between requests through ViewState ("UserRight", "Madatory") and hidden
' inputs. Messages and button states reach the browser as scripts registered on the response.
Imports System.Data
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Web.UI

Public Class BloodBank_EnterCrossMatches
    Inherits System.Web.UI.Page

    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents divPatientTitle As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents txtPatientID As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidRequestCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtPatientName As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtAge As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtGender As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtBloodGroup As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtIPno As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtWardRoom As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtIndication As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtComponents As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtDoctor As Global.System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' When checked, the approval checks for a different blood group and the required major
    ''' serology selections are skipped during validation.
    ''' </summary>
    Protected WithEvents chkCrossMatchNotRequired As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents txtRequestedAT As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtRequiredAT As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents DRPsalineMajor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DRPsalineMinor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DRPbovineMajor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DRPbovineMinor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DRPcombsMajor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DRPcombsMinor As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents drpIgGAntibodies As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtComponent As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidComponent As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidTypeCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtBagNo As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidBagNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents chkAssignedComponent As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkAllComponent As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents txtRack As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidRack As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtBagExpiry As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtMatchedBloodGroup As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidMatchedBloodGroup As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtPintNo As Global.System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' Nothing in this class reads hidMaxPint; hidCurrentPintNo is converted with CInt at save, so
    ''' a non-numeric value raises an exception there.
    ''' </summary>
    Protected WithEvents hidMaxPint As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidCurrentPintNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtApprovedPathologist As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidApprovedPathologist As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtApprovedDoctor As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidApprovedDoctor As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents trCrossMatchApproval As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents PNLBleedingInfo As Global.System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' Its value is copied into lblSegmentNo both when the page is initialised and on each save
    ''' postback.
    ''' </summary>
    Protected WithEvents hidsegmentNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtProcessedDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtProcessedBy As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidProcessedBy As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtCrossMatchEntryRemarks As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents lblSegmentNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Panel1 As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents LBLComponentsInfo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnRegistration As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnRegClear As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnRegClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Empty for a new entry; holds the EditVal request value when one was supplied, and is then
    ''' passed to InsertCrossMatchEntry as the edit code.
    ''' </summary>
    Protected WithEvents hidEditval As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Set from the menu rights as a token with spaces removed and upper-cased, for example "CROSS
    ''' MATCH OTHER GROUP" becomes "CROSSMATCHOTHERGROUP".
    ''' </summary>
    Protected WithEvents hidUserRight As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidAnyCrossComponent As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidBloodGroup As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidActiveApproverSelection As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents UPDpanel As Global.System.Web.UI.UpdatePanel
    Protected WithEvents btnCloseImgUpload As Global.System.Web.UI.HtmlControls.HtmlInputSubmit
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Runs the first-load setup only on the initial GET; on postbacks the controls keep their
    ''' values through view state, and the save handler rebuilds the client-side state itself.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Page.IsPostBack = False Then
            Dim dt As New DataTable
            ' Looks up the lab technician linked to the session user so "Processed By" is filled
            ' in by default; if no row is found the field stays empty and validation rule 18 asks
            ' for it.
            dt = (New BloodBankBLL).GetDefaultLabTechnician(Trim(Session("UserCode")))
            If dt.Rows.Count > 0 Then
                txtProcessedBy.Value = Trim(dt.Rows(0)("LTC_DESC"))
                ' Keeps the technician name in a data-Name attribute as well as the value, for use
                ' by page script.
                txtProcessedBy.Attributes.Add("data-Name", Trim(dt.Rows(0)("LTC_DESC")))
                hidProcessedBy.Value = Trim(dt.Rows(0)("LT_CODE"))
            End If
            ' InitializeData runs before LoadMandatoryFields, so the ViewState "Madatory" table is
            ' set after the rights and request data have been loaded.
            InitializeData()
            LoadMandatoryFields()
        End If

    End Sub
    ''' <summary>
    ''' Fills the form for one blood request on first load; any exception is logged and swallowed,
    ''' so the page still renders with whatever fields were filled before the failure.
    ''' </summary>
    Public Sub InitializeData()
        Try
            Dim gen As New GenFunction

            If IsPostBack = False Then

                Dim menuBLL = New MenuBLL()

                Dim drRights As New DataTable
                ' Loads the session user's menu entries for module "BB"; individual rights are
                ' then detected by their CMENU_UNIQUEID values.
                drRights = menuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "BB", "S", "")

                If drRights.Rows.Count > 0 Then

                    ' The stored right is normalised by removing spaces and upper-casing, so it
                    ' matches the "CROSSMATCHOTHERGROUP" comparison in validateMandatoryData.
                    If drRights.Select("CMENU_UNIQUEID='CROSS MATCH OTHER GROUP'").Count > 0 Then
                        hidUserRight.Value = drRights.Select("CMENU_UNIQUEID='CROSS MATCH OTHER GROUP'").CopyToDataTable.Rows(0)("CMENU_UNIQUEID").ToString.Replace(" ", "").Trim.ToUpper()
                    End If
                    If drRights.Select("CMENU_UNIQUEID='ISSUE ALTERNATE COMPONENT'").Count > 0 Then
                        hidAnyCrossComponent.Value = drRights.Select("CMENU_UNIQUEID='ISSUE ALTERNATE COMPONENT'").CopyToDataTable.Rows(0)("CMENU_UNIQUEID").ToString.Replace(" ", "").Trim.ToUpper()
                    End If
                    ' The "issue without cross match" right controls only whether elements with
                    ' class HideNotCrossMatchChk are shown in the browser.
                    If drRights.Select("CMENU_UNIQUEID='ISSUEWITHOUTCROSSMATCH'").Count > 0 Then
                        gen.RunScript(Me, "$('.HideNotCrossMatchChk').css('display','');", True)
                    Else
                        gen.RunScript(Me, "$('.HideNotCrossMatchChk').css('display','none');", True)
                    End If
                    trCrossMatchApproval.Visible = True
                    ' The "all components" checkbox appears only to users holding the ISSUE
                    ' ALTERNATE COMPONENT right, whose normalised value is
                    ' "ISSUEALTERNATECOMPONENT".
                    If hidAnyCrossComponent.Value = "ISSUEALTERNATECOMPONENT" Then
                        chkAllComponent.Visible = True
                    Else
                        chkAllComponent.Visible = False
                    End If

                Else
                    hidUserRight.Value = "CROSSMATCHSAMEGROUP"
                    trCrossMatchApproval.Visible = False
                End If
                ' Kept in ViewState so that validation on postback reads the right stored at first
                ' load instead of the hidden field's posted value.
                ViewState("UserRight") = hidUserRight.Value


                ' The request code comes from the query string or form; the two lookups below trim
                ' it and scope it to the session's HoCode.
                hidRequestCode.Value = Request.Item("RequestCode")
                Dim objBloodBankBLL As New BloodBankBLL()

                Dim dtBloodRequest As New DataTable
                Dim dtCrossMatchedComponents As New DataTable

                Dim dtCrossMatchParameters As New DataTable

                dtBloodRequest = objBloodBankBLL.GetBloodRequests(hidRequestCode.Value.Trim(), Trim(Session("HoCode")))
                dtCrossMatchedComponents = objBloodBankBLL.GetCrossMatchedComponents(hidRequestCode.Value.Trim(), Trim(Session("HoCode")))

                If dtBloodRequest.Rows.Count > 0 Then

                    ' The details and drop-down setup below run only when the request exists, so
                    ' an unknown RequestCode leaves the form and the serology lists empty.
                    txtPatientID.Value = dtBloodRequest.Rows(0)("PatientID")
                    txtPatientName.Value = dtBloodRequest.Rows(0)("PatientName")
                    If Not IsDBNull(dtBloodRequest.Rows(0)("Age")) Then
                        txtAge.Value = dtBloodRequest.Rows(0)("Age")
                    Else
                        txtAge.Value = ""
                    End If
                    ' A missing gender shows an error and disables the save button in the browser;
                    ' when a gender exists the button is enabled again.
                    If IsDBNull(dtBloodRequest.Rows(0)("Gender")) Then
                        gen.RunScript(Me, "ShowError('Error','Please Update Patient Gender in patient information'); $('#btnRegistration').attr('disabled','disabled')", True)
                    Else
                        txtGender.Value = dtBloodRequest.Rows(0)("Gender")
                        gen.RunScript(Me, "$('#btnRegistration').removeAttr('disabled')", True)
                    End If

                    txtBloodGroup.Value = IIf(Not IsDBNull(dtBloodRequest.Rows(0)("BloodGroup")), dtBloodRequest.Rows(0)("BloodGroup"), "")
                    hidBloodGroup.Value = IIf(Not IsDBNull(dtBloodRequest.Rows(0)("BloodGroup")), dtBloodRequest.Rows(0)("BloodGroup"), "")
                    Dim IPNO As String = "N"

                    If Len(Trim(txtPatientID.Value)) > 0 Then
                        ' ConfirmWhetherAdmitted returns "N" when no admission number applies; any
                        ' other return value is shown as the IP number.
                        IPNO = objBloodBankBLL.ConfirmWhetherAdmitted(Trim(txtPatientID.Value), Trim(Session("HoCode")))
                    End If

                    If IPNO = "N" Then
                        txtIPno.Value = ""
                    Else
                        txtIPno.Value = IPNO
                    End If

                    If Not IsDBNull(dtBloodRequest.Rows(0)("BedNo")) Then
                        txtWardRoom.Value = (dtBloodRequest.Rows(0)("BedNo"))
                    Else
                        txtWardRoom.Value = ""
                    End If

                    txtIndication.Value = dtBloodRequest.Rows(0)("Indication")
                    Dim Components As String
                    ' The stored component list uses the token "-nbsp-" as a separator, which is
                    ' shown here as " - ".
                    Components = dtBloodRequest.Rows(0)("RequstedComponents").ToString.Replace("-nbsp-", " - ")
                    txtComponents.Value = Components
                    txtDoctor.Value = dtBloodRequest.Rows(0)("Doctor") & "," & dtBloodRequest.Rows(0)("DPC_DESC")
                    ' Shown as day/month/year with a 12-hour clock and AM/PM marker, for example
                    ' 05/03/2024 02:30 PM.
                    txtRequestedAT.Value = Format(dtBloodRequest.Rows(0)("RequestedAT"), "dd/MM/yyyy hh:mm tt")

                    txtRequiredAT.Value = Format(dtBloodRequest.Rows(0)("RequiredAT"), "dd/MM/yyyy hh:mm tt")

                    ' Defaults to today in dd/MM/yyyy, the same pattern the save handler uses with
                    ' ConvertToDate, so an unchanged default always parses.
                    txtProcessedDate.Value = Format(DateTime.Today, "dd/MM/yyyy")

                    ' An EditVal request value switches the page to edit mode: it is kept in
                    ' hidEditval for the save call, and component and bag number are locked in the
                    ' browser.
                    If Not (Trim(Request("EditVal")).Length > 0) Then
                        hidEditval.Value = ""
                        RunScript("$('#txtComponent').removeAttr('disabled');")
                        RunScript("$('#txtBagNo').removeAttr('disabled');")
                    Else
                        hidEditval.Value = Request("EditVal").ToString.Trim
                        RunScript("$('#txtComponent').attr('disabled', 'disabled');")
                        RunScript("$('#txtBagNo').attr('disabled', 'disabled');")
                    End If


                    ' One parameter table feeds all six saline, bovine and Coombs lists, so they
                    ' share the same names and values.
                    dtCrossMatchParameters = objBloodBankBLL.GetBloodCrossMatchParameters()

                    If dtCrossMatchParameters.Rows.Count > 0 Then

                        DRPsalineMajor.DataSource = dtCrossMatchParameters
                        DRPsalineMajor.DataTextField = "BCMP_NAME"
                        DRPsalineMajor.DataValueField = "BCMP_VALUE"
                        DRPsalineMajor.DataBind()

                        DRPsalineMinor.DataSource = dtCrossMatchParameters
                        DRPsalineMinor.DataTextField = "BCMP_NAME"
                        DRPsalineMinor.DataValueField = "BCMP_VALUE"
                        DRPsalineMinor.DataBind()

                        DRPbovineMajor.DataSource = dtCrossMatchParameters
                        DRPbovineMajor.DataTextField = "BCMP_NAME"
                        DRPbovineMajor.DataValueField = "BCMP_VALUE"
                        DRPbovineMajor.DataBind()

                        DRPbovineMinor.DataSource = dtCrossMatchParameters
                        DRPbovineMinor.DataTextField = "BCMP_NAME"
                        DRPbovineMinor.DataValueField = "BCMP_VALUE"
                        DRPbovineMinor.DataBind()

                        DRPcombsMajor.DataSource = dtCrossMatchParameters
                        DRPcombsMajor.DataTextField = "BCMP_NAME"
                        DRPcombsMajor.DataValueField = "BCMP_VALUE"
                        DRPcombsMajor.DataBind()

                        DRPcombsMinor.DataSource = dtCrossMatchParameters
                        DRPcombsMinor.DataTextField = "BCMP_NAME"
                        DRPcombsMinor.DataValueField = "BCMP_VALUE"
                        DRPcombsMinor.DataBind()

                    End If

                    ' The placeholder is inserted at index 0 after binding, so SelectedIndex 0
                    ' means nothing chosen for validations 14 to 16, and its value "--Select" (8
                    ' characters) is saved as an empty string.
                    DRPsalineMajor.Items.Insert(0, "--Select")
                    DRPsalineMinor.Items.Insert(0, "--Select")
                    DRPbovineMajor.Items.Insert(0, "--Select")
                    DRPbovineMinor.Items.Insert(0, "--Select")
                    DRPcombsMajor.Items.Insert(0, "--Select")
                    DRPcombsMinor.Items.Insert(0, "--Select")
                    ' The IgG list is built in code; the save handler maps "Positive" to "Y" and
                    ' every other choice, including the placeholder, to "N".
                    drpIgGAntibodies.Items.Insert(0, "--Select")
                    drpIgGAntibodies.Items.Insert(1, "Positive")
                    drpIgGAntibodies.Items.Insert(2, "Negetive")


                End If

                ' A single row with a blank ComponentName clears the label; otherwise the label
                ' shows only the first row's ComponentName, whatever the row count.
                If dtCrossMatchedComponents.Rows.Count > 0 Then
                    If dtCrossMatchedComponents.Rows.Count = 1 Then
                        If dtCrossMatchedComponents.Rows(0)("ComponentName").ToString.Trim.Length = 0 Then
                            LBLComponentsInfo.Text = ""
                        Else
                            LBLComponentsInfo.Text = "Cross Matched Component(s) already added for Patient : <font color='Maroon'>" + dtCrossMatchedComponents.Rows(0)("ComponentName").ToString + "</font>"
                        End If
                    Else
                        LBLComponentsInfo.Text = "Cross Matched Component(s) already added for Patient : <font color='Maroon'>" + dtCrossMatchedComponents.Rows(0)("ComponentName").ToString + "</font>"
                    End If
                Else
                    LBLComponentsInfo.Text = ""
                End If

            End If
            ' Runs outside the first-load block, so the segment label is refreshed from the hidden
            ' field whenever this method is called.
            lblSegmentNo.InnerText = hidsegmentNo.Value
        Catch ex As Exception
            Dim gen As New GenFunction
            gen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub

    ''' <summary>
    ''' Registers a script on the current response, optionally wrapped in a jQuery document-ready
    ''' handler so it runs after the page's elements exist.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)

        If addScriptTag = True Then
            Script = "$(document).ready(function() {   " + Script + "});"
        End If
        ' ScriptManager ignores a second block registered with the same type and key, so the key
        ' combines the current second with a random number; several scripts can then be registered
        ' in one request.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub


    ''' <summary>
    ''' Returns True when a check fails, and stops at the first failure after showing a warning and
    ''' focusing the field; False means the save may go ahead.
    ''' </summary>
    Function validateMandatoryData() As Boolean
        Try
            Dim bError As Boolean = False

            '***********************************  Validation : 1 ************************************
            If txtComponent.Value = "" Then
                RunScript("ShowError('Warning','Component name Cannot Be Blank');")
                LoadMandatoryFields()
                txtComponent.Focus()
                bError = True
                Return bError
            End If
            '***********************************  Validation : 2 ************************************
            If txtBagNo.Value = "" Then
                RunScript("ShowError('Warning','Component Bag Number Cannot Be Blank');")
                LoadMandatoryFields()
                txtBagNo.Focus()
                bError = True
                Return bError
            End If

            '***********************************  Validation : 3 ************************************
            If Convert.ToString(ViewState("UserRight")).Trim().ToUpper() = "CROSSMATCHOTHERGROUP" Then
                ' The matched group text is cut at the first "["; for example "B+ [x]" gives "B+",
                ' which is compared with the patient's group, and a text with no "[" is compared
                ' whole.
                Dim aMatchedBloodGroup() As String = txtMatchedBloodGroup.Value.Trim.Split("["c)
                If txtBloodGroup.Value.Trim <> aMatchedBloodGroup(0).Trim Then
                    If txtApprovedPathologist.Value = "" And chkCrossMatchNotRequired.Checked = False Then
                        RunScript("ShowError('Warning','Pathologist Name Cannot Be Blank');")
                        LoadMandatoryFields()
                        txtApprovedPathologist.Focus()
                        bError = True
                        Return bError
                    ElseIf txtApprovedDoctor.Value = "" And chkCrossMatchNotRequired.Checked = False Then
                        ' The doctor rule applies only if LoadMandatoryFields stored a settings
                        ' table listing BBCM_Doctor for the CROSS MATCH ENTRY FORM screen; with no
                        ' stored table the doctor may be left blank.
                        If Not IsNothing(ViewState("Madatory")) Then
                            Dim dtm As DataTable = CType(ViewState("Madatory"), DataTable)
                            If dtm.Select("[MDC_SCREEN]='CROSS MATCH ENTRY FORM' AND [MDC_FIELD]='BBCM_Doctor'").Count > 0 Then
                                RunScript("ShowError('Warning','Doctor Name Cannot Be Blank');")
                                LoadMandatoryFields()
                                txtApprovedDoctor.Focus()
                                bError = True
                                Return bError
                            End If
                        End If
                    End If

                End If
            End If
            ' Unless cross-match is marked not required, the saline, bovine and Coombs major
            ' results must be chosen; the minor results are optional.
            If Not chkCrossMatchNotRequired.Checked = True Then
                '***********************************  Validation : 14 ************************************
                If DRPsalineMajor.SelectedIndex = 0 Then
                    RunScript("ShowError('Warning','Saline Major Value Is Not Selected');")
                    LoadMandatoryFields()
                    DRPsalineMajor.Focus()
                    bError = True
                    Return bError
                End If
                '***********************************  Validation : 15 ************************************
                If DRPbovineMajor.SelectedIndex = 0 Then
                    RunScript("ShowError('Warning','Bovine Major Value Is Not Selected');")
                    LoadMandatoryFields()
                    DRPbovineMajor.Focus()
                    bError = True
                    Return bError
                End If
                '***********************************  Validation : 16 ************************************
                If DRPcombsMajor.SelectedIndex = 0 Then
                    RunScript("ShowError('Warning','Combs Major Value Is Not Selected');")
                    DRPcombsMajor.Focus()
                    bError = True
                    Return bError
                End If
            End If

            '***********************************  Validation : 17 ************************************
            If txtProcessedDate.Value = "" Then
                RunScript("ShowError('Warning','Process Date Cannot Be Blank');")
                LoadMandatoryFields()
                txtProcessedDate.Focus()
                bError = True
            End If
            '***********************************  Validation : 18 ************************************
            If txtProcessedBy.Value = "" Then
                RunScript("ShowError('Warning','Processed By Cannot Be Blank');")
                LoadMandatoryFields()
                txtProcessedBy.Focus()
                bError = True
                Return bError
            End If
            ' Reached with False when every check passes.
            Return bError
        Catch ex As Exception
            Dim gen As New GenFunction
            gen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

            ' On an exception the method returns False, so the caller continues with the save.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Save flow: restore the browser state, validate, build the DTO, call InsertCrossMatchEntry,
    ''' then report the outcome through registered scripts.
    ''' </summary>
    Protected Sub btnRegistration_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRegistration.ServerClick
        Try
            Dim gen As New GenFunction
            ' Queued first on every save response so the browser-side visibility and the
            ' without-cross-match state are applied again after the postback.
            gen.RunScript(Me, "Checkvisible();updateWithoutCrossMatchStatus();", False)
            ' InitializeData does not run on postbacks, so the segment label is restored here from
            ' the hidden field.
            lblSegmentNo.InnerText = hidsegmentNo.Value
            ' A Return inside the Try still runs the Finally block, which re-enables the save
            ' button, but LoadMandatoryFields at the end is then skipped.
            If validateMandatoryData() Then
                Return
            End If
            Dim objCrossMatchEntryBE As New BloodBankCrossMatchEntryDto
            Dim objEnterCrossMatchBLL As New BloodBankBLL
            Dim dtNEW As New DataTable
            Dim bSucess As Boolean = False

            ' Nothing for a DateTime is DateTime.MinValue, which is what gets saved if the date
            ' text is empty.
            Dim _processedDate As DateTime = Nothing
            If txtProcessedDate.Value <> "" Then
                ' A date not in dd/MM/yyyy form throws, and the Catch below shows the message to
                ' the user.
                If Not gen.ConvertToDate(txtProcessedDate.Value, _processedDate, "dd/MM/yyyy") Then
                    Throw New Exception("Invalid Process Date")
                End If
            End If


            ' The cross-match code is left unset; in edit mode the existing record is identified
            ' by the edit code passed to InsertCrossMatchEntry.
            objCrossMatchEntryBE.CrossMatchCode = Nothing
            objCrossMatchEntryBE.RequestCode = hidRequestCode.Value.Trim()
            objCrossMatchEntryBE.ComponentCode = hidComponent.Value.Trim()
            objCrossMatchEntryBE.ComponentType = hidTypeCode.Value.Trim()
            ' A component type of "NA", in any letter case, is stored as an empty string.
            If objCrossMatchEntryBE.ComponentType.Trim.ToUpper() = "NA" Then
                objCrossMatchEntryBE.ComponentType = ""
            End If

            objCrossMatchEntryBE.PintNo = CInt(hidCurrentPintNo.Value.Trim())
            objCrossMatchEntryBE.BagNo = hidBagNo.Value.Trim()

            ' Any selected value longer than one character, such as the "--Select" placeholder, is
            ' saved as an empty string; other values are trimmed and stored as they are.
            If Len(Trim(DRPsalineMajor.SelectedValue)) > 1 Then
                objCrossMatchEntryBE.SalineMajor = ""
            Else
                objCrossMatchEntryBE.SalineMajor = Trim(DRPsalineMajor.SelectedValue)
            End If


            If Len(Trim(DRPsalineMinor.SelectedValue)) > 1 Then
                objCrossMatchEntryBE.SalineMinor = ""
            Else
                objCrossMatchEntryBE.SalineMinor = Trim(DRPsalineMinor.SelectedValue)
            End If

            If Len(Trim(DRPbovineMajor.SelectedValue)) > 1 Then
                objCrossMatchEntryBE.BovineMajor = ""
            Else
                objCrossMatchEntryBE.BovineMajor = Trim(DRPbovineMajor.SelectedValue)
            End If

            If Len(Trim(DRPbovineMinor.SelectedValue)) > 1 Then
                objCrossMatchEntryBE.BovineMinor = ""
            Else
                objCrossMatchEntryBE.BovineMinor = Trim(DRPbovineMinor.SelectedValue)
            End If

            If Len(Trim(DRPcombsMajor.SelectedValue)) > 1 Then
                objCrossMatchEntryBE.CombsMajor = ""
            Else
                objCrossMatchEntryBE.CombsMajor = Trim(DRPcombsMajor.SelectedValue)
            End If

            If Len(Trim(DRPcombsMinor.SelectedValue)) > 1 Then
                objCrossMatchEntryBE.CombsMinor = ""
            Else
                objCrossMatchEntryBE.CombsMinor = Trim(DRPcombsMinor.SelectedValue)
            End If

            ' Matched against the literal list items "Positive" and "Negetive"; anything else is
            ' stored as "N".
            If drpIgGAntibodies.SelectedValue.Trim = "Positive" Then
                objCrossMatchEntryBE.IgGAntibodies = "Y"
            ElseIf drpIgGAntibodies.SelectedValue.Trim = "Negetive" Then
                objCrossMatchEntryBE.IgGAntibodies = "N"
            Else
                objCrossMatchEntryBE.IgGAntibodies = "N"
            End If


            objCrossMatchEntryBE.ProcessedDate = _processedDate
            objCrossMatchEntryBE.ProcessedBy = hidProcessedBy.Value.Trim
            objCrossMatchEntryBE.User = Session("UserCode")

            ' The length check uses the untrimmed value, so a value of only spaces is passed on as
            ' an empty string after Trim.
            If Len(hidApprovedPathologist.Value) > 0 Then
                objCrossMatchEntryBE.Pathologist = hidApprovedPathologist.Value.Trim
            Else
                objCrossMatchEntryBE.Pathologist = ""
            End If

            If Len(hidApprovedDoctor.Value) > 0 Then
                objCrossMatchEntryBE.Doctor = hidApprovedDoctor.Value.Trim
            Else
                objCrossMatchEntryBE.Doctor = ""
            End If

            ' Remarks are stored exactly as typed, without trimming.
            objCrossMatchEntryBE.CrossMatchRemarks = txtCrossMatchEntryRemarks.Value

            ' Registered ahead of the Finally block's re-enable script, which is queued later on
            ' every path.
            RunScript("$('#btnRegistration').attr('disabled', 'disabled');")

            ' Here is the operation performed based on "Edit Code" If
            If hidEditval.Value.Trim.Length > 0 Then
                bSucess = objEnterCrossMatchBLL.InsertCrossMatchEntry(objCrossMatchEntryBE, hidEditval.Value.Trim, Trim(Session("HoCode"))) ' If State is Edit pass Edit Code with Object
            Else
                bSucess = objEnterCrossMatchBLL.InsertCrossMatchEntry(objCrossMatchEntryBE, "", Trim(Session("HoCode"))) ' If State is Save pass empty String with Object
            End If


            If bSucess Then

                RunScript("ShowSuccess();")

                ' Clicking the close button is wrapped in document-ready so it runs after the
                ' success message script has been queued.
                RunScript("$('#btnRegClose').click();", True)


            Else
                RunScript("ShowError('Warning','Sorry, Unable to save...Something went wrong ');")
                RunScript("$('#btnRegistration').removeAttr('disabled');")

            End If

        Catch ex As Exception
            ' JavaScriptStringEncode escapes quotes and line breaks so the exception text can sit
            ' inside the single-quoted script argument.
            RunScript("ShowError('Error','" & System.Web.HttpUtility.JavaScriptStringEncode(ex.Message) & "');")
            Dim gen As New GenFunction
            gen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally
            ' Runs after success, failure and early return alike, so the save button ends up
            ' enabled in the browser on each response.
            RunScript("$('#btnRegistration').removeAttr('disabled');")

        End Try
        ' Reapplies the doctor field's Mandatory styling after a completed save attempt, since
        ' that styling is set partly by script on each response.
        LoadMandatoryFields()

    End Sub

    ''' <summary>
    ''' Reads the module "BB" mandatory-field settings, caches them in ViewState "Madatory" for
    ''' validateMandatoryData, and marks the approving doctor field as required when BBCM_Doctor is
    ''' listed for this screen.
    ''' </summary>
    Private Sub LoadMandatoryFields()
        Dim gen As New GenFunction
        Try

            Dim dt As DataTable = (New SettingsBLL).GetMandatoryFieldsForModule("BB")
            If dt.Rows.Count > 0 Then
                ViewState("Madatory") = dt
                ' The class is set both on the server attribute and by script, so the doctor field
                ' shows as mandatory whichever way the page is rendered.
                If dt.Select("[MDC_SCREEN]='CROSS MATCH ENTRY FORM' AND [MDC_FIELD]='BBCM_Doctor'").Count > 0 Then
                    gen.RunScript(Me, "$('#txtApprovedDoctor').addClass('Mandatory');", True)

                    txtApprovedDoctor.Attributes.Add("class", "Mandatory")

                Else
                    txtApprovedDoctor.Attributes.Remove("Mandatory")

                    gen.RunScript(Me, "$('#txtApprovedDoctor').removeClass('Mandatory');", True)

                End If
            Else
                ' With no settings rows the cached table is cleared, so validateMandatoryData
                ' skips the doctor rule.
                ViewState("Madatory") = Nothing
                gen.RunScript(Me, "$('#txtApprovedDoctor').removeClass('Mandatory');", True)
            End If


        Catch ex As Exception
            ' A failure shows an error to the user and is logged; ViewState "Madatory" keeps its
            ' earlier value in that case.
            gen.RunScript(Me, "ShowError('Error','Failed to load mandatory fields !');", True)
            gen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub

End Class
