Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class bloodbank_entercrossmatches_aspx
    Inherits Global.BloodBank_EnterCrossMatches
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/BloodBank/EnterCrossMatches.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies(1) As String
            dependencies(0) = "~/BloodBank/EnterCrossMatches.aspx"
            dependencies(1) = "~/BloodBank/EnterCrossMatches.aspx.vb"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlTitle
        Dim title As New HtmlTitle()
        Dim parser As IParserAccessor = title
        parser.AddParsedSubObject(New LiteralControl("Blood Bank :: Cross Match Details Entry Form"))
        Return title
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlLink
        Dim link As New HtmlLink()
        CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        link.Href = "../Img/favicon.ico"
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "../css/EMRStyle.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "../css/StatusMenuCss/StatusMenu.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "../CSS/EMRPatientRecord.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlHead1() As HtmlHead
        Dim head As New HtmlHead("head")
        Head1 = head
        head.ID = "Head1"
        Dim title As HtmlTitle = __BuildControl__control2()
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(title)
        Dim iconLink As HtmlLink = __BuildControl__control3()
        parser.AddParsedSubObject(iconLink)
        Dim styleLink As HtmlLink = __BuildControl__control4()
        parser.AddParsedSubObject(styleLink)
        Dim menuLink As HtmlLink = __BuildControl__control5()
        parser.AddParsedSubObject(menuLink)
        Dim recordLink As HtmlLink = __BuildControl__control6()
        parser.AddParsedSubObject(recordLink)
        Dim jqueryLink As HtmlLink = __BuildControl__control7()
        parser.AddParsedSubObject(jqueryLink)
        head.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderHead1))
        Return head
    End Function

    Private Sub __RenderHead1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        parameterContainer.Controls(0).RenderControl(__w)
        parameterContainer.Controls(1).RenderControl(__w)
        parameterContainer.Controls(2).RenderControl(__w)
        parameterContainer.Controls(3).RenderControl(__w)
        parameterContainer.Controls(4).RenderControl(__w)
        parameterContainer.Controls(5).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 0, 13488, True)
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("EditVal")))
        __w.Write("' > 0) {" & vbCrLf & "                    url = 'CrossMatchDetails.aspx?tabtoshow=second&RequestCode=' + '")
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("RequestCode")))
        __w.Write("';" & vbCrLf & "                }" & vbCrLf & "                else {" & vbCrLf & "                    url = 'CrossMatchDetails.aspx?tabtoshow=first&RequestCode=' + '")
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("RequestCode")))
        Me.WriteUTF8ResourceString(__w, 13488, 15528, True)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControldivPatientTitle() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        divPatientTitle = div
        CType(div, IAttributeAccessor).SetAttribute("class", "TitleDisplay")
        div.ID = "divPatientTitle"
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        Cross Match - Entry Form" & vbCrLf & "    "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim manager As New ScriptManager()
        ScriptManager1 = manager
        manager.ID = "ScriptManager1"
        Return manager
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPatientID() As HtmlInputText
        Dim input As New HtmlInputText()
        txtPatientID = input
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtPatientID"
        input.Disabled = True
        input.Name = "txtPatientID"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Patient ID")
        CType(input, IAttributeAccessor).SetAttribute("style", "width: 90%; color: Navy;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        input.MaxLength = 100
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidRequestCode() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidRequestCode = hidden
        hidden.TemplateControl = Me
        hidden.ID = "hidRequestCode"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPatientName() As HtmlInputText
        Dim input As New HtmlInputText()
        txtPatientName = input
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtPatientName"
        input.Disabled = True
        input.Name = "txtPatientName"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Patient Name")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        input.MaxLength = 100
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtAge() As HtmlInputText
        Dim input As New HtmlInputText()
        txtAge = input
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtAge"
        CType(input, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        input.Disabled = True
        input.Name = "txtAge"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Age")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy;width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        input.MaxLength = 100
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtGender() As HtmlInputText
        Dim input As New HtmlInputText()
        txtGender = input
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtGender"
        input.Disabled = True
        input.Name = "txtGender"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Gender")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy;width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        input.MaxLength = 100
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtBloodGroup() As HtmlInputText
        Dim input As New HtmlInputText()
        txtBloodGroup = input
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtBloodGroup"
        input.Disabled = True
        input.Name = "txtBloodGroup"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Blood Group")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy;width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        input.MaxLength = 100
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtIPno() As HtmlInputText
        Dim input As New HtmlInputText()
        txtIPno = input
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtIPno"
        input.Disabled = True
        input.Name = "txtIPno"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "IP No")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy;width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        input.MaxLength = 100
        CType(input, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtWardRoom() As HtmlInputText
        Dim input As New HtmlInputText()
        txtWardRoom = input
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtWardRoom"
        input.Disabled = True
        input.Name = "txtWardRoom"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Ward/Room")
        CType(input, IAttributeAccessor).SetAttribute("style", "width: 90%; color: Navy;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        input.MaxLength = 100
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtIndication() As HtmlInputText
        Dim input As New HtmlInputText()
        txtIndication = input
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtIndication"
        input.Disabled = True
        input.Name = "txtIndication"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Indication")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        input.MaxLength = 100
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtComponents() As HtmlInputText
        Dim input As New HtmlInputText()
        txtComponents = input
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtComponents"
        input.Disabled = True
        input.Name = "txtComponents"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Components")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        input.MaxLength = 100
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtDoctor() As HtmlInputText
        Dim input As New HtmlInputText()
        txtDoctor = input
        input.TemplateControl = Me
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtDoctor"
        input.Disabled = True
        input.Name = "txtDoctor"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Requested Doctor")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy;width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        input.MaxLength = 100
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlchkCrossMatchNotRequired() As CheckBox
        Dim check As New CheckBox()
        chkCrossMatchNotRequired = check
        check.TemplateControl = Me
        check.ApplyStyleSheetSkin(Me)
        check.ID = "chkCrossMatchNotRequired"
        Return check
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtRequestedAT() As HtmlInputText
        Dim input As New HtmlInputText()
        txtRequestedAT = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtRequestedAT"
        input.Disabled = True
        CType(input, IAttributeAccessor).SetAttribute("onclick", "javascript:NewCal('txtBleedingDate','ddmmyyyy')")
        input.Name = "txtRequestedAT"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Requested AT")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtRequiredAT() As HtmlInputText
        Dim input As New HtmlInputText()
        txtRequiredAT = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtRequiredAT"
        input.Disabled = True
        input.Name = "txtRequiredAT"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Required AT")
        CType(input, IAttributeAccessor).SetAttribute("onclick", "javascript:NewCal('txtBleedingDate','ddmmyyyy')")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDRPsalineMajor() As DropDownList
        Dim list As New DropDownList()
        DRPsalineMajor = list
        list.ApplyStyleSheetSkin(Me)
        list.ID = "DRPsalineMajor"
        list.CssClass = "Mandatory PrimeItems"
        list.Width = New Unit(113.0R, UnitType.Pixel)
        Return list
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDRPsalineMinor() As DropDownList
        Dim list As New DropDownList()
        DRPsalineMinor = list
        list.ApplyStyleSheetSkin(Me)
        list.ID = "DRPsalineMinor"
        list.CssClass = "PrimeItems"
        list.Width = New Unit(113.0R, UnitType.Pixel)
        Return list
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDRPbovineMajor() As DropDownList
        Dim list As New DropDownList()
        DRPbovineMajor = list
        list.ApplyStyleSheetSkin(Me)
        list.ID = "DRPbovineMajor"
        list.CssClass = "Mandatory PrimeItems"
        list.Width = New Unit(113.0R, UnitType.Pixel)
        Return list
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDRPbovineMinor() As DropDownList
        Dim list As New DropDownList()
        DRPbovineMinor = list
        list.ApplyStyleSheetSkin(Me)
        list.ID = "DRPbovineMinor"
        list.CssClass = "PrimeItems"
        list.Width = New Unit(113.0R, UnitType.Pixel)
        Return list
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDRPcombsMajor() As DropDownList
        Dim list As New DropDownList()
        DRPcombsMajor = list
        list.ApplyStyleSheetSkin(Me)
        list.ID = "DRPcombsMajor"
        list.CssClass = "Mandatory PrimeItems"
        list.Width = New Unit(113.0R, UnitType.Pixel)
        Return list
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDRPcombsMinor() As DropDownList
        Dim list As New DropDownList()
        DRPcombsMinor = list
        list.ApplyStyleSheetSkin(Me)
        list.ID = "DRPcombsMinor"
        list.CssClass = "PrimeItems"
        list.Width = New Unit(113.0R, UnitType.Pixel)
        Return list
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldrpIgGAntibodies() As DropDownList
        Dim list As New DropDownList()
        drpIgGAntibodies = list
        list.ApplyStyleSheetSkin(Me)
        list.CssClass = "PrimeItems"
        list.ID = "drpIgGAntibodies"
        CType(list, IAttributeAccessor).SetAttribute("style", "margin-left: -2px;")
        list.Width = New Unit(113.0R, UnitType.Pixel)
        Return list
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtComponent() As HtmlInputText
        Dim input As New HtmlInputText()
        txtComponent = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtComponent"
        input.Name = "txtComponent"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Component")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory PrimeItems")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidComponent() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidComponent = hidden
        hidden.ID = "hidComponent"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidTypeCode() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidTypeCode = hidden
        hidden.ID = "hidTypeCode"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtBagNo() As HtmlInputText
        Dim input As New HtmlInputText()
        txtBagNo = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtBagNo"
        input.Name = "txtBagNo"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Bag No")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%; margin-bottom: 2px;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory PrimeItems")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidBagNo() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidBagNo = hidden
        hidden.ID = "hidBagNo"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlchkAssignedComponent() As CheckBox
        Dim check As New CheckBox()
        chkAssignedComponent = check
        check.ApplyStyleSheetSkin(Me)
        CType(check, IAttributeAccessor).SetAttribute("Style", "margin-top: 5px;")
        check.ID = "chkAssignedComponent"
        check.Text = ChrW(&HA0) & "Assigned Only"
        check.CssClass = "PrimeItems"
        check.Checked = True
        Return check
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlchkAllComponent() As CheckBox
        Dim check As New CheckBox()
        chkAllComponent = check
        check.ApplyStyleSheetSkin(Me)
        check.CssClass = "PrimeItems"
        CType(check, IAttributeAccessor).SetAttribute("Style", "margin-top: 5px;")
        check.ID = "chkAllComponent"
        check.Text = ChrW(&HA0) & "Show All Component"
        Return check
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtRack() As HtmlInputText
        Dim input As New HtmlInputText()
        txtRack = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtRack"
        input.Name = "txtRack"
        input.Disabled = True
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Rack#")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidRack() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidRack = hidden
        hidden.ID = "hidRack"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtBagExpiry() As HtmlInputText
        Dim input As New HtmlInputText()
        txtBagExpiry = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtBagExpiry"
        input.Disabled = True
        input.Name = "txtBagExpiry"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Expiry Date")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory PrimeItems")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtMatchedBloodGroup() As HtmlInputText
        Dim input As New HtmlInputText()
        txtMatchedBloodGroup = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtMatchedBloodGroup"
        input.Disabled = True
        input.Name = "txtMatchedBloodGroup"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Blood Group Matched")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText PrimeItems")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidMatchedBloodGroup() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidMatchedBloodGroup = hidden
        hidden.ID = "hidMatchedBloodGroup"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPintNo() As HtmlInputText
        Dim input As New HtmlInputText()
        txtPintNo = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtPintNo"
        input.Disabled = True
        input.Name = "txtPintNo"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Pint No")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText PrimeItems")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidMaxPint() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidMaxPint = hidden
        hidden.ID = "hidMaxPint"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidCurrentPintNo() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidCurrentPintNo = hidden
        hidden.ID = "hidCurrentPintNo"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "text-align: left;")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29016, 324, True))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtApprovedPathologist() As HtmlInputText
        Dim input As New HtmlInputText()
        txtApprovedPathologist = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtApprovedPathologist"
        input.Name = "txtApprovedPathologist"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Approved Pathologist")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory PrimeItems")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidApprovedPathologist() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidApprovedPathologist = hidden
        hidden.ID = "hidApprovedPathologist"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "color: Navy;")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        Dim pathologist As HtmlInputText = __BuildControltxtApprovedPathologist()
        parser.AddParsedSubObject(pathologist)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        Dim pathologistHidden As HtmlInputHidden = __BuildControlhidApprovedPathologist()
        parser.AddParsedSubObject(pathologistHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "text-align: left;")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                <label id=""appdctrlbl"" style="""">" & vbCrLf & "                                                                    Approved Doctor</label>" & vbCrLf & "                                                            "))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtApprovedDoctor() As HtmlInputText
        Dim input As New HtmlInputText()
        txtApprovedDoctor = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtApprovedDoctor"
        input.Name = "txtApprovedDoctor"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Approved Doctor")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 90%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory PrimeItems")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidApprovedDoctor() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidApprovedDoctor = hidden
        hidden.ID = "hidApprovedDoctor"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "color: Navy;")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        Dim doctor As HtmlInputText = __BuildControltxtApprovedDoctor()
        parser.AddParsedSubObject(doctor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        Dim doctorHidden As HtmlInputHidden = __BuildControlhidApprovedDoctor()
        parser.AddParsedSubObject(doctorHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control9(ByVal __ctrl As HtmlTableCellCollection)
        Dim labelCell As HtmlTableCell = __BuildControl__control10()
        __ctrl.Add(labelCell)
        Dim pathologistCell As HtmlTableCell = __BuildControl__control11()
        __ctrl.Add(pathologistCell)
        Dim doctorLabelCell As HtmlTableCell = __BuildControl__control12()
        __ctrl.Add(doctorLabelCell)
        Dim doctorCell As HtmlTableCell = __BuildControl__control13()
        __ctrl.Add(doctorCell)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControltrCrossMatchApproval() As HtmlTableRow
        Dim row As New HtmlTableRow()
        trCrossMatchApproval = row
        row.ID = "trCrossMatchApproval"
        __BuildControl__control9(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPNLBleedingInfo() As Panel
        Dim pnl As New Panel()
        PNLBleedingInfo = pnl
        pnl.TemplateControl = Me
        pnl.ApplyStyleSheetSkin(Me)
        pnl.ID = "PNLBleedingInfo"
        CType(pnl, IAttributeAccessor).SetAttribute("Style", "text-align: center;" & vbCrLf & "                                                    padding: 10px; border: 1px solid silver;")
        Dim parser As IParserAccessor = pnl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29340, 664, True))
        Dim requestedAt As HtmlInputText = __BuildControltxtRequestedAT()
        parser.AddParsedSubObject(requestedAt)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(30004, 555, True))
        Dim requiredAt As HtmlInputText = __BuildControltxtRequiredAT()
        parser.AddParsedSubObject(requiredAt)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(30559, 2153, True))
        Dim salineMajor As DropDownList = __BuildControlDRPsalineMajor()
        parser.AddParsedSubObject(salineMajor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        </td>" & vbCrLf & "                                                                        <td>" & vbCrLf & "                                                                            "))
        Dim salineMinor As DropDownList = __BuildControlDRPsalineMinor()
        parser.AddParsedSubObject(salineMinor)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(32712, 987, True))
        Dim bovineMajor As DropDownList = __BuildControlDRPbovineMajor()
        parser.AddParsedSubObject(bovineMajor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        </td>" & vbCrLf & "                                                                        <td>" & vbCrLf & "                                                                            "))
        Dim bovineMinor As DropDownList = __BuildControlDRPbovineMinor()
        parser.AddParsedSubObject(bovineMinor)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(33699, 987, True))
        Dim combsMajor As DropDownList = __BuildControlDRPcombsMajor()
        parser.AddParsedSubObject(combsMajor)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        </td>" & vbCrLf & "                                                                        <td>" & vbCrLf & "                                                                            "))
        Dim combsMinor As DropDownList = __BuildControlDRPcombsMinor()
        parser.AddParsedSubObject(combsMinor)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(34686, 1058, True))
        Dim antibodies As DropDownList = __BuildControldrpIgGAntibodies()
        parser.AddParsedSubObject(antibodies)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(35744, 1283, True))
        Dim component As HtmlInputText = __BuildControltxtComponent()
        parser.AddParsedSubObject(component)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        Dim componentHidden As HtmlInputHidden = __BuildControlhidComponent()
        parser.AddParsedSubObject(componentHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        Dim typeCodeHidden As HtmlInputHidden = __BuildControlhidTypeCode()
        parser.AddParsedSubObject(typeCodeHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(37027, 582, True))
        Dim bagNo As HtmlInputText = __BuildControltxtBagNo()
        parser.AddParsedSubObject(bagNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        Dim bagNoHidden As HtmlInputHidden = __BuildControlhidBagNo()
        parser.AddParsedSubObject(bagNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                <br />" & vbCrLf & "                                                                "))
        Dim assignedComponent As CheckBox = __BuildControlchkAssignedComponent()
        parser.AddParsedSubObject(assignedComponent)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;|&nbsp;" & vbCrLf & "                                                                "))
        Dim allComponent As CheckBox = __BuildControlchkAllComponent()
        parser.AddParsedSubObject(allComponent)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(37609, 1034, True))
        Dim rack As HtmlInputText = __BuildControltxtRack()
        parser.AddParsedSubObject(rack)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        Dim rackHidden As HtmlInputHidden = __BuildControlhidRack()
        parser.AddParsedSubObject(rackHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(38643, 550, True))
        Dim bagExpiry As HtmlInputText = __BuildControltxtBagExpiry()
        parser.AddParsedSubObject(bagExpiry)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(39193, 974, True))
        Dim matchedBloodGroup As HtmlInputText = __BuildControltxtMatchedBloodGroup()
        parser.AddParsedSubObject(matchedBloodGroup)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        Dim matchedBloodGroupHidden As HtmlInputHidden = __BuildControlhidMatchedBloodGroup()
        parser.AddParsedSubObject(matchedBloodGroupHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(40167, 544, True))
        Dim pintNo As HtmlInputText = __BuildControltxtPintNo()
        parser.AddParsedSubObject(pintNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        Dim maxPintHidden As HtmlInputHidden = __BuildControlhidMaxPint()
        parser.AddParsedSubObject(maxPintHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        Dim currentPintHidden As HtmlInputHidden = __BuildControlhidCurrentPintNo()
        parser.AddParsedSubObject(currentPintHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            </td>" & vbCrLf & "                                                        </tr>" & vbCrLf & "                                                        "))
        Dim approvalRow As HtmlTableRow = __BuildControltrCrossMatchApproval()
        parser.AddParsedSubObject(approvalRow)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    </table>" & vbCrLf & "                                                "))
        Return pnl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidsegmentNo() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidsegmentNo = hidden
        hidden.TemplateControl = Me
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hidsegmentNo"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtProcessedDate() As HtmlInputText
        Dim input As New HtmlInputText()
        txtProcessedDate = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtProcessedDate"
        CType(input, IAttributeAccessor).SetAttribute("onclick", "javascript:NewCal('txtProcessedDate','ddmmyyyy')")
        input.Name = "txtProcessedDate"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Processed Date")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 89%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtProcessedBy() As HtmlInputText
        Dim input As New HtmlInputText()
        txtProcessedBy = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtProcessedBy"
        input.Name = "txtProcessedBy"
        CType(input, IAttributeAccessor).SetAttribute("placeholder", "Processed By")
        CType(input, IAttributeAccessor).SetAttribute("style", "color: Navy; width: 95%;")
        CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(input, IAttributeAccessor).SetAttribute("class", "NewText Mandatory")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidProcessedBy() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidProcessedBy = hidden
        hidden.ID = "hidProcessedBy"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtCrossMatchEntryRemarks() As HtmlTextArea
        Dim area As New HtmlTextArea()
        txtCrossMatchEntryRemarks = area
        area.Name = "txtCrossMatchEntryRemarks"
        area.ID = "txtCrossMatchEntryRemarks"
        area.Rows = 4
        area.Cols = 20
        CType(area, IAttributeAccessor).SetAttribute("placeholder", "Cross Match Remarks")
        CType(area, IAttributeAccessor).SetAttribute("autocomplete", "Off")
        CType(area, IAttributeAccessor).SetAttribute("style", "width: 90%;" & vbCrLf & "                                                                    margin-left: 5px; text-align: left; padding-right: 2px;height: 40px; ")
        CType(area, IAttributeAccessor).SetAttribute("maxlength", "500")
        Return area
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblSegmentNo() As HtmlGenericControl
        Dim label As New HtmlGenericControl("label")
        lblSegmentNo = label
        label.ID = "lblSegmentNo"
        Dim parser As IParserAccessor = label
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                            SegmentNo"))
        Return label
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPanel1() As Panel
        Dim pnl As New Panel()
        Panel1 = pnl
        pnl.TemplateControl = Me
        pnl.ApplyStyleSheetSkin(Me)
        pnl.ID = "Panel1"
        CType(pnl, IAttributeAccessor).SetAttribute("Style", "text-align: left; width: 100%; vertical-align: middle;")
        Dim parser As IParserAccessor = pnl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(40711, 699, True))
        Dim processedDate As HtmlInputText = __BuildControltxtProcessedDate()
        parser.AddParsedSubObject(processedDate)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(41410, 614, True))
        Dim processedBy As HtmlInputText = __BuildControltxtProcessedBy()
        parser.AddParsedSubObject(processedBy)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            </td>" & vbCrLf & "                                                            "))
        Dim processedByHidden As HtmlInputHidden = __BuildControlhidProcessedBy()
        parser.AddParsedSubObject(processedByHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(42024, 523, True))
        Dim remarks As HtmlTextArea = __BuildControltxtCrossMatchEntryRemarks()
        parser.AddParsedSubObject(remarks)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(42547, 646, True))
        Dim segmentLabel As HtmlGenericControl = __BuildControllblSegmentNo()
        parser.AddParsedSubObject(segmentLabel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(43193, 323, True))
        Return pnl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLComponentsInfo() As Label
        Dim lbl As New Label()
        LBLComponentsInfo = lbl
        lbl.TemplateControl = Me
        lbl.ApplyStyleSheetSkin(Me)
        lbl.ID = "LBLComponentsInfo"
        lbl.Text = ""
        Return lbl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnRegistration() As HtmlInputButton
        Dim button As New HtmlInputButton()
        btnRegistration = button
        button.TemplateControl = Me
        button.ID = "btnRegistration"
        CType(button, IAttributeAccessor).SetAttribute("type", "button")
        CType(button, IAttributeAccessor).SetAttribute("accesskey", "S")
        CType(button, IAttributeAccessor).SetAttribute("title", "Click to save")
        button.Value = "Save [Alt+S]"
        CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(button, IAttributeAccessor).SetAttribute("style", "height: 35px; width: 97px;")
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnRegClear() As HtmlInputButton
        Dim button As New HtmlInputButton()
        btnRegClear = button
        button.TemplateControl = Me
        button.ID = "btnRegClear"
        CType(button, IAttributeAccessor).SetAttribute("type", "button")
        CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
        button.Value = "Clear"
        CType(button, IAttributeAccessor).SetAttribute("style", "height: 35px; width: 50px; display: none;")
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnRegClose() As HtmlInputButton
        Dim button As New HtmlInputButton()
        btnRegClose = button
        button.TemplateControl = Me
        button.ID = "btnRegClose"
        CType(button, IAttributeAccessor).SetAttribute("type", "button")
        CType(button, IAttributeAccessor).SetAttribute("title", "Click to close")
        CType(button, IAttributeAccessor).SetAttribute("accesskey", "O")
        CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
        button.Value = "Close [Alt+O]"
        CType(button, IAttributeAccessor).SetAttribute("style", "height: 35px; width: 97px;")
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidEditval() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidEditval = hidden
        hidden.TemplateControl = Me
        hidden.ID = "hidEditval"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidUserRight() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidUserRight = hidden
        hidden.TemplateControl = Me
        hidden.ID = "hidUserRight"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidAnyCrossComponent() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidAnyCrossComponent = hidden
        hidden.TemplateControl = Me
        hidden.ID = "hidAnyCrossComponent"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidBloodGroup() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidBloodGroup = hidden
        hidden.TemplateControl = Me
        hidden.ID = "hidBloodGroup"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidActiveApproverSelection() As HtmlInputHidden
        Dim hidden As New HtmlInputHidden()
        hidActiveApproverSelection = hidden
        hidden.TemplateControl = Me
        hidden.ID = "hidActiveApproverSelection"
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control8(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(43516, 1975, True))
        Dim patientId As HtmlInputText = __BuildControltxtPatientID()
        parser.AddParsedSubObject(patientId)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Dim requestCodeHidden As HtmlInputHidden = __BuildControlhidRequestCode()
        parser.AddParsedSubObject(requestCodeHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(45491, 393, True))
        Dim patientName As HtmlInputText = __BuildControltxtPatientName()
        parser.AddParsedSubObject(patientName)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(45884, 366, True))
        Dim age As HtmlInputText = __BuildControltxtAge()
        parser.AddParsedSubObject(age)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(46250, 364, True))
        Dim gender As HtmlInputText = __BuildControltxtGender()
        parser.AddParsedSubObject(gender)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(46614, 376, True))
        Dim bloodGroup As HtmlInputText = __BuildControltxtBloodGroup()
        parser.AddParsedSubObject(bloodGroup)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(46990, 375, True))
        Dim ipNo As HtmlInputText = __BuildControltxtIPno()
        parser.AddParsedSubObject(ipNo)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(47365, 501, True))
        Dim wardRoom As HtmlInputText = __BuildControltxtWardRoom()
        parser.AddParsedSubObject(wardRoom)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(47866, 373, True))
        Dim indication As HtmlInputText = __BuildControltxtIndication()
        parser.AddParsedSubObject(indication)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(48239, 375, True))
        Dim components As HtmlInputText = __BuildControltxtComponents()
        parser.AddParsedSubObject(components)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(48614, 371, True))
        Dim doctor As HtmlInputText = __BuildControltxtDoctor()
        parser.AddParsedSubObject(doctor)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(48985, 898, True))
        Dim notRequired As CheckBox = __BuildControlchkCrossMatchNotRequired()
        parser.AddParsedSubObject(notRequired)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(49883, 447, True))
        Dim bleedingInfo As Panel = __BuildControlPNLBleedingInfo()
        parser.AddParsedSubObject(bleedingInfo)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(50330, 501, True))
        Dim segmentNoHidden As HtmlInputHidden = __BuildControlhidsegmentNo()
        parser.AddParsedSubObject(segmentNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Dim processPanel As Panel = __BuildControlPanel1()
        parser.AddParsedSubObject(processPanel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(50831, 925, True))
        Dim componentsInfo As Label = __BuildControlLBLComponentsInfo()
        parser.AddParsedSubObject(componentsInfo)
        parser.AddParsedSubObject(New LiteralControl("</span>" & vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                </div>" & vbCrLf & "                <div id=""divBottomSave"" style=""bottom: 0px;"">" & vbCrLf & "                    "))
        Dim registration As HtmlInputButton = __BuildControlbtnRegistration()
        parser.AddParsedSubObject(registration)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim regClear As HtmlInputButton = __BuildControlbtnRegClear()
        parser.AddParsedSubObject(regClear)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim regClose As HtmlInputButton = __BuildControlbtnRegClose()
        parser.AddParsedSubObject(regClose)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim editValHidden As HtmlInputHidden = __BuildControlhidEditval()
        parser.AddParsedSubObject(editValHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim userRightHidden As HtmlInputHidden = __BuildControlhidUserRight()
        parser.AddParsedSubObject(userRightHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim anyCrossComponentHidden As HtmlInputHidden = __BuildControlhidAnyCrossComponent()
        parser.AddParsedSubObject(anyCrossComponentHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim bloodGroupHidden As HtmlInputHidden = __BuildControlhidBloodGroup()
        parser.AddParsedSubObject(bloodGroupHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim approverSelectionHidden As HtmlInputHidden = __BuildControlhidActiveApproverSelection()
        parser.AddParsedSubObject(approverSelectionHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUPDpanel() As UpdatePanel
        Dim panel As New UpdatePanel()
        UPDpanel = panel
        panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control8))
        panel.ID = "UPDpanel"
        If TypeOf panel Is IAttributeAccessor Then CType(panel, IAttributeAccessor).SetAttribute("style", "width: 100%; height: 100%; box-sizing:border-box;")
        Return panel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnCloseImgUpload() As HtmlInputSubmit
        Dim submit As New HtmlInputSubmit()
        btnCloseImgUpload = submit
        CType(submit, IAttributeAccessor).SetAttribute("type", "submit")
        CType(submit, IAttributeAccessor).SetAttribute("class", "NewButton")
        submit.ID = "btnCloseImgUpload"
        submit.Value = "Back"
        CType(submit, IAttributeAccessor).SetAttribute("style", "display: none; right: 3%; position: absolute; margin-top: 6px")
        Return submit
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlform1() As HtmlForm
        Dim form As New HtmlForm()
        form1 = form
        form.ID = "form1"
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim manager As ScriptManager = __BuildControlScriptManager1()
        parser.AddParsedSubObject(manager)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(51756, 330, True))
        Dim updatePanel As UpdatePanel = __BuildControlUPDpanel()
        parser.AddParsedSubObject(updatePanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "                 </div>" & vbCrLf & "    "))
        Dim closeUpload As HtmlInputSubmit = __BuildControlbtnCloseImgUpload()
        parser.AddParsedSubObject(closeUpload)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <iframe id=""divPhotoCapture"" style=""padding: 0px 0px 0px 0px; display: none;""></iframe>" & vbCrLf & "    "))
        Return form
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As bloodbank_entercrossmatches_aspx)
        InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As HtmlHead = __BuildControlHead1()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(52086, 458, True))
        Dim title As HtmlGenericControl = __BuildControldivPatientTitle()
        parser.AddParsedSubObject(title)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim form As HtmlForm = __BuildControlform1()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -343285334
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
