Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Public Class labresult_worklisthome_aspx
    Inherits Global.LR_WorkListHome
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared __initialized As Boolean

    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/LabResult/WorkListHome.aspx"
        If Not labresult_worklisthome_aspx.__initialized Then
            labresult_worklisthome_aspx.__stringResource = Me.ReadStringResource()
            Dim dependencies(7) As String
            dependencies(0) = "~/LabResult/WorkListHome.aspx"
            dependencies(1) = "~/LabResult/LabResultHome.master"
            dependencies(2) = "~/LabResult/LabResultHome.master.vb"
            dependencies(3) = "~/UIComponents/Alerts.ascx"
            dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
            dependencies(5) = "~/UIComponents/ToolBar.ascx"
            dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
            dependencies(7) = "~/LabResult/WorkListHome.aspx.vb"
            labresult_worklisthome_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            labresult_worklisthome_aspx.__initialized = True
        End If
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Sub __BuildControlContent1(ByVal __ctrl As Control)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderContent1))
    End Sub

    Private Sub __RenderContent1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 0, 8760, True)
        __w.Write(Me.BTNsheetProcess.ClientID)
        Me.WriteUTF8ResourceString(__w, 8760, 273, True)
        __w.Write(Me.BTNrightDivFill.ClientID)
        Me.WriteUTF8ResourceString(__w, 9033, 5302, True)
        __w.Write(Me.BTNprocessSearch.ClientID)
        __w.Write("').trigger(""click"");" & vbCrLf & "            $('input[id*=hdnCurrentActive]').val('work');" & vbCrLf & "            $('input[id*=hdnStatusDate]').val('');" & vbCrLf & "            ClearCheckList();" & vbCrLf & "        }" & vbCrLf & "        function printSearch() {" & vbCrLf & "            $('#")
        __w.Write(Me.BTNPrint.ClientID)
        Me.WriteUTF8ResourceString(__w, 14335, 289, True)
        __w.Write(Me.BTNViewStatus.ClientID)
        Me.WriteUTF8ResourceString(__w, 14624, 12209, True)
        __w.Write(Me.LBLselectedCNT.ClientID)
        Me.WriteUTF8ResourceString(__w, 26833, 4536, True)
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("App")))
        __w.Write("') {" & vbCrLf & "                SetDocScreen('App');" & vbCrLf & "            }" & vbCrLf & "            else {" & vbCrLf & "                SetDocScreen('")
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("callTo")))
        Me.WriteUTF8ResourceString(__w, 31369, 605, True)
        __w.Write(Me.BTNPrint.ClientID)
        Me.WriteUTF8ResourceString(__w, 31974, 8308, True)
        __w.Write(DateTime.Today.ToString("dd MMM yyyy"))
        __w.Write("');" & vbCrLf & vbCrLf & "            $('#txtSelectedDate').val('")
        __w.Write(DateTime.Today.ToString("dd/MM/yyyy"))
        __w.Write("');" & vbCrLf & vbCrLf & "            $('#hdnReserveDateforDivStatus').val('")
        __w.Write(DateTime.Today.ToString("dd/MM/yyyy"))
        Me.WriteUTF8ResourceString(__w, 40282, 20448, True)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnWorkListStatus() As HtmlInputButton
        Dim __ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnWorkListStatus = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnWorkListStatus"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSamplePendForAcceptence() As HtmlInputButton
        Dim __ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnSamplePendForAcceptence = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnSamplePendForAcceptence"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnWorkListGenPending() As HtmlInputButton
        Dim __ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnWorkListGenPending = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnWorkListGenPending"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidType() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidType = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidType"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLtests() As Label
        Dim __ctrl As Label = New Label()
        Me.LBLtests = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LBLtests"
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLworkGroups() As Label
        Dim __ctrl As Label = New Label()
        Me.LBLworkGroups = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LBLworkGroups"
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLipS() As Label
        Dim __ctrl As Label = New Label()
        Me.LBLipS = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LBLipS"
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLopS() As Label
        Dim __ctrl As Label = New Label()
        Me.LBLopS = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LBLopS"
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLresultPending() As Label
        Dim __ctrl As Label = New Label()
        Me.LBLresultPending = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LBLresultPending"
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLresultNotVerified() As Label
        Dim __ctrl As Label = New Label()
        Me.LBLresultNotVerified = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LBLresultNotVerified"
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLresultVerified() As Label
        Dim __ctrl As Label = New Label()
        Me.LBLresultVerified = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LBLresultVerified"
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLsamples() As Label
        Dim __ctrl As Label = New Label()
        Me.LBLsamples = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LBLsamples"
        __ctrl.Text = "0"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtWorkGroup() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtWorkGroup = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "txtWorkGroup"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "clsDictList Mandatory")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 15%")
        __ctrl.ClientIDMode = ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Work Group")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlspnAssociateCntl() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("span")
        Me.spnAssociateCntl = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "spnAssociateCntl"
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(60730, 345, True))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivNurseStationSel() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.divNurseStationSel = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "divNurseStationSel"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow  divNurseStationSel")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "left: 9px; display: none;")
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnNSCode() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnNSCode = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnNSCode"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivTestSel() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.divTestSel = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "divTestSel"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow  divNurseStationSel")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "left: 9px;" & vbCrLf & "                        border: none; border-left-width: 2px; border-left-style: solid; border-left-color: #37A800;" & vbCrLf & "                        display: none; margin-top: 10px; background-color: #fff;")
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNprocessSearch() As HtmlInputButton
        Dim __ctrl As HtmlInputButton = New HtmlInputButton()
        Me.BTNprocessSearch = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "BTNprocessSearch"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.Value = "button"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtworkNoFrom() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtworkNoFrom = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "txtworkNoFrom"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "clsDictList")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 65px;" & vbCrLf & "                        display: none;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Work# From")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtworkNoTo() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtworkNoTo = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "txtworkNoTo"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "clsDictList")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 65px;" & vbCrLf & "                        display: none;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Work# To")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtprocedure() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtprocedure = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtprocedure"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "clsDictList")
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Test Name")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px; display: none;")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtprocedureid() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.txtprocedureid = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtprocedureid"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "clsDictList")
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Test Name")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px; display: none;")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtBillNo() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtBillNo = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 2px; width: 6%;")
        __ctrl.MaxLength = 6
        CType(__ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
        __ctrl.ID = "txtBillNo"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Bill# [Alt+1]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "1")
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Bill# [Alt+1]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "txtSearch")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPatientID() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtPatientID = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 2px; width: 8%;")
        __ctrl.MaxLength = 10
        CType(__ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
        __ctrl.ID = "txtPatientID"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Patient ID [Alt+2]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "2")
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Patient ID [Alt+2]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "txtSearch")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPatientName() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtPatientName = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 2px; width: 10%;")
        __ctrl.MaxLength = 30
        CType(__ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
        __ctrl.ID = "txtPatientName"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Patient Name [Alt+3]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "3")
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Patient Name [Alt+3]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "txtSearch")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtSampleNo() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtSampleNo = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 2px; width: 6%;")
        __ctrl.MaxLength = 30
        CType(__ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
        __ctrl.ID = "txtSampleNo"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Sample# [Alt+4]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "4")
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Sample# [Alt+4]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "txtSearch")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtWorkListNo() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtWorkListNo = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 2px; width: 6%;")
        __ctrl.MaxLength = 30
        CType(__ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
        __ctrl.ID = "txtWorkListNo"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Work List# [Alt+5]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "5")
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Work List# [Alt+5]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "txtSearch")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtIPNo() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtIPNo = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 2px; width: 6%;")
        __ctrl.MaxLength = 30
        CType(__ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
        __ctrl.ID = "txtIPNo"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "IP# [Alt+6]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "6")
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "IP# [Alt+6]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "txtSearch")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtTestName() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        Me.txtTestName = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 2px; width: 13%;")
        __ctrl.MaxLength = 30
        CType(__ctrl, IAttributeAccessor).SetAttribute("tabindex", "17")
        __ctrl.ID = "txtTestName"
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Test [Alt+7]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "7")
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Test [Alt+7]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "txtSearch")
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSearchClear() As Button
        Dim __ctrl As Button = New Button()
        Me.btnSearchClear = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btnSearchClear"
        __ctrl.CssClass = "NewButton"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: pointer;" & vbCrLf & "                            margin-right: 5px; line-height: 1; padding: 4px; display: none;")
        __ctrl.TabIndex = 22
        __ctrl.Text = "Clear"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSearchStatus() As Button
        Dim __ctrl As Button = New Button()
        Me.btnSearchStatus = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btnSearchStatus"
        __ctrl.CssClass = "NewButton"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "cursor: pointer;" & vbCrLf & "                            margin-right: 5px; line-height: 1; padding: 4px; display: none;")
        __ctrl.TabIndex = 21
        __ctrl.Text = "Search"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPLHlist() As PlaceHolder
        Dim __ctrl As PlaceHolder = New PlaceHolder()
        Me.PLHlist = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "PLHlist"
        __ctrl.EnableViewState = False
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLstatus() As Label
        Dim __ctrl As Label = New Label()
        Me.LBLstatus = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LBLstatus"
        __ctrl.CssClass = "UserName"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "border-radius: 10px 10px 10px 10px;")
        __ctrl.Text = ""
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLprintRowStatus() As Label
        Dim __ctrl As Label = New Label()
        Me.LBLprintRowStatus = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LBLprintRowStatus"
        __ctrl.CssClass = "UserName"
        __ctrl.Text = ""
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPNLstatusSearch() As Panel
        Dim __ctrl As Panel = New Panel()
        Me.PNLstatusSearch = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "PNLstatusSearch"
        __ctrl.Visible = False
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLBLselectedCNT() As Label
        Dim __ctrl As Label = New Label()
        Me.LBLselectedCNT = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LBLselectedCNT"
        __ctrl.CssClass = "UserName"
        __ctrl.Text = ""
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNPrint() As Button
        Dim __ctrl As Button = New Button()
        Me.BTNPrint = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BTNPrint"
        __ctrl.CssClass = "NewButton"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 5px;" & vbCrLf & "                                                width: 100px;")
        __ctrl.Text = "Print"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNViewStatus() As Button
        Dim __ctrl As Button = New Button()
        Me.BTNViewStatus = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BTNViewStatus"
        __ctrl.CssClass = "NewButton"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 5px;" & vbCrLf & "                                                width: 130px;")
        __ctrl.Text = "View Status [Alt+V]"
        __ctrl.AccessKey = "V"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNsheetProcess() As Button
        Dim __ctrl As Button = New Button()
        Me.BTNsheetProcess = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BTNsheetProcess"
        __ctrl.CssClass = "NewButton"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 5px;" & vbCrLf & "                                                width: 100px; display: none;")
        __ctrl.Text = "Sheet Process"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBTNrightDivFill() As Button
        Dim __ctrl As Button = New Button()
        Me.BTNrightDivFill = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BTNrightDivFill"
        __ctrl.CssClass = "NewButton"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 5px;" & vbCrLf & "                                                width: 100px; display: none;")
        __ctrl.Text = "RightSide"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPLHlegend() As PlaceHolder
        Dim __ctrl As PlaceHolder = New PlaceHolder()
        Me.PLHlegend = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ID = "PLHlegend"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnDocCode() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnDocCode = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnDocCode"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnFrmDate() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnFrmDate = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnFrmDate"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnToDate() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnToDate = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnToDate"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnDocCodeTemp() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnDocCodeTemp = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnDocCodeTemp"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnWorkGroup() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnWorkGroup = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnWorkGroup"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnSTRWorkGroup() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnSTRWorkGroup = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnSTRWorkGroup"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnPatientType() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnPatientType = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnPatientType"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnSTRPatientType() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnSTRPatientType = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnSTRPatientType"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnIPOPtype() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnIPOPtype = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnIPOPtype"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnPriorityType() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnPriorityType = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnPriorityType"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnCHKselections() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnCHKselections = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnCHKselections"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnConfirmationstatus() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnConfirmationstatus = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnConfirmationstatus"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnCurrentActive() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnCurrentActive = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnCurrentActive"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnSelectedPrintingNums() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnSelectedPrintingNums = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnSelectedPrintingNums"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnStatusDate() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnStatusDate = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnStatusDate"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnResultType() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnResultType = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnResultType"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnReserveDateforDivStatus() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnReserveDateforDivStatus = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnReserveDateforDivStatus"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnScreenName() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnScreenName = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnScreenName"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnClickingType() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnClickingType = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnClickingType"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnClickedLabel() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnClickedLabel = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnClickedLabel"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnPreStr() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnPreStr = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnPreStr"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnLastNo() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnLastNo = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnLastNo"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnTestCode() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnTestCode = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnTestCode"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnWhetherAll() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnWhetherAll = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnWhetherAll"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As Control)
        Dim __ctrl1 As HtmlInputButton = Me.__BuildControlbtnWorkListStatus()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(__ctrl1)
        Dim __ctrl2 As HtmlInputButton = Me.__BuildControlbtnSamplePendForAcceptence()
        __parser.AddParsedSubObject(__ctrl2)
        Dim __ctrl3 As HtmlInputButton = Me.__BuildControlbtnWorkListGenPending()
        __parser.AddParsedSubObject(__ctrl3)
        Dim __ctrl4 As HtmlInputHidden = Me.__BuildControlhidType()
        __parser.AddParsedSubObject(__ctrl4)
        Dim __ctrl5 As Label = Me.__BuildControlLBLtests()
        __parser.AddParsedSubObject(__ctrl5)
        Dim __ctrl6 As Label = Me.__BuildControlLBLworkGroups()
        __parser.AddParsedSubObject(__ctrl6)
        Dim __ctrl7 As Label = Me.__BuildControlLBLipS()
        __parser.AddParsedSubObject(__ctrl7)
        Dim __ctrl8 As Label = Me.__BuildControlLBLopS()
        __parser.AddParsedSubObject(__ctrl8)
        Dim __ctrl9 As Label = Me.__BuildControlLBLresultPending()
        __parser.AddParsedSubObject(__ctrl9)
        Dim __ctrl10 As Label = Me.__BuildControlLBLresultNotVerified()
        __parser.AddParsedSubObject(__ctrl10)
        Dim __ctrl11 As Label = Me.__BuildControlLBLresultVerified()
        __parser.AddParsedSubObject(__ctrl11)
        Dim __ctrl12 As Label = Me.__BuildControlLBLsamples()
        __parser.AddParsedSubObject(__ctrl12)
        Dim __ctrl13 As HtmlInputText = Me.__BuildControltxtWorkGroup()
        __parser.AddParsedSubObject(__ctrl13)
        Dim __ctrl14 As HtmlGenericControl = Me.__BuildControlspnAssociateCntl()
        __parser.AddParsedSubObject(__ctrl14)
        Dim __ctrl15 As HtmlGenericControl = Me.__BuildControldivNurseStationSel()
        __parser.AddParsedSubObject(__ctrl15)
        Dim __ctrl16 As HtmlInputHidden = Me.__BuildControlhdnNSCode()
        __parser.AddParsedSubObject(__ctrl16)
        Dim __ctrl17 As HtmlGenericControl = Me.__BuildControldivTestSel()
        __parser.AddParsedSubObject(__ctrl17)
        Dim __ctrl18 As HtmlInputButton = Me.__BuildControlBTNprocessSearch()
        __parser.AddParsedSubObject(__ctrl18)
        Dim __ctrl19 As HtmlInputText = Me.__BuildControltxtworkNoFrom()
        __parser.AddParsedSubObject(__ctrl19)
        Dim __ctrl20 As HtmlInputText = Me.__BuildControltxtworkNoTo()
        __parser.AddParsedSubObject(__ctrl20)
        Dim __ctrl21 As HtmlInputText = Me.__BuildControltxtprocedure()
        __parser.AddParsedSubObject(__ctrl21)
        Dim __ctrl22 As HtmlInputHidden = Me.__BuildControltxtprocedureid()
        __parser.AddParsedSubObject(__ctrl22)
        Dim __ctrl23 As HtmlInputText = Me.__BuildControltxtBillNo()
        __parser.AddParsedSubObject(__ctrl23)
        Dim __ctrl24 As HtmlInputText = Me.__BuildControltxtPatientID()
        __parser.AddParsedSubObject(__ctrl24)
        Dim __ctrl25 As HtmlInputText = Me.__BuildControltxtPatientName()
        __parser.AddParsedSubObject(__ctrl25)
        Dim __ctrl26 As HtmlInputText = Me.__BuildControltxtSampleNo()
        __parser.AddParsedSubObject(__ctrl26)
        Dim __ctrl27 As HtmlInputText = Me.__BuildControltxtWorkListNo()
        __parser.AddParsedSubObject(__ctrl27)
        Dim __ctrl28 As HtmlInputText = Me.__BuildControltxtIPNo()
        __parser.AddParsedSubObject(__ctrl28)
        Dim __ctrl29 As HtmlInputText = Me.__BuildControltxtTestName()
        __parser.AddParsedSubObject(__ctrl29)
        Dim __ctrl30 As Button = Me.__BuildControlbtnSearchClear()
        __parser.AddParsedSubObject(__ctrl30)
        Dim __ctrl31 As Button = Me.__BuildControlbtnSearchStatus()
        __parser.AddParsedSubObject(__ctrl31)
        Dim __ctrl32 As PlaceHolder = Me.__BuildControlPLHlist()
        __parser.AddParsedSubObject(__ctrl32)
        Dim __ctrl33 As Label = Me.__BuildControlLBLstatus()
        __parser.AddParsedSubObject(__ctrl33)
        Dim __ctrl34 As Label = Me.__BuildControlLBLprintRowStatus()
        __parser.AddParsedSubObject(__ctrl34)
        Dim __ctrl35 As Panel = Me.__BuildControlPNLstatusSearch()
        __parser.AddParsedSubObject(__ctrl35)
        Dim __ctrl36 As Label = Me.__BuildControlLBLselectedCNT()
        __parser.AddParsedSubObject(__ctrl36)
        Dim __ctrl37 As Button = Me.__BuildControlBTNPrint()
        __parser.AddParsedSubObject(__ctrl37)
        Dim __ctrl38 As Button = Me.__BuildControlBTNViewStatus()
        __parser.AddParsedSubObject(__ctrl38)
        Dim __ctrl39 As Button = Me.__BuildControlBTNsheetProcess()
        __parser.AddParsedSubObject(__ctrl39)
        Dim __ctrl40 As Button = Me.__BuildControlBTNrightDivFill()
        __parser.AddParsedSubObject(__ctrl40)
        Dim __ctrl41 As PlaceHolder = Me.__BuildControlPLHlegend()
        __parser.AddParsedSubObject(__ctrl41)
        Dim __ctrl42 As HtmlInputHidden = Me.__BuildControlhdnDocCode()
        __parser.AddParsedSubObject(__ctrl42)
        Dim __ctrl43 As HtmlInputHidden = Me.__BuildControlhdnFrmDate()
        __parser.AddParsedSubObject(__ctrl43)
        Dim __ctrl44 As HtmlInputHidden = Me.__BuildControlhdnToDate()
        __parser.AddParsedSubObject(__ctrl44)
        Dim __ctrl45 As HtmlInputHidden = Me.__BuildControlhdnDocCodeTemp()
        __parser.AddParsedSubObject(__ctrl45)
        Dim __ctrl46 As HtmlInputHidden = Me.__BuildControlhdnWorkGroup()
        __parser.AddParsedSubObject(__ctrl46)
        Dim __ctrl47 As HtmlInputHidden = Me.__BuildControlhdnSTRWorkGroup()
        __parser.AddParsedSubObject(__ctrl47)
        Dim __ctrl48 As HtmlInputHidden = Me.__BuildControlhdnPatientType()
        __parser.AddParsedSubObject(__ctrl48)
        Dim __ctrl49 As HtmlInputHidden = Me.__BuildControlhdnSTRPatientType()
        __parser.AddParsedSubObject(__ctrl49)
        Dim __ctrl50 As HtmlInputHidden = Me.__BuildControlhdnIPOPtype()
        __parser.AddParsedSubObject(__ctrl50)
        Dim __ctrl51 As HtmlInputHidden = Me.__BuildControlhdnPriorityType()
        __parser.AddParsedSubObject(__ctrl51)
        Dim __ctrl52 As HtmlInputHidden = Me.__BuildControlhdnCHKselections()
        __parser.AddParsedSubObject(__ctrl52)
        Dim __ctrl53 As HtmlInputHidden = Me.__BuildControlhdnConfirmationstatus()
        __parser.AddParsedSubObject(__ctrl53)
        Dim __ctrl54 As HtmlInputHidden = Me.__BuildControlhdnCurrentActive()
        __parser.AddParsedSubObject(__ctrl54)
        Dim __ctrl55 As HtmlInputHidden = Me.__BuildControlhdnSelectedPrintingNums()
        __parser.AddParsedSubObject(__ctrl55)
        Dim __ctrl56 As HtmlInputHidden = Me.__BuildControlhdnStatusDate()
        __parser.AddParsedSubObject(__ctrl56)
        Dim __ctrl57 As HtmlInputHidden = Me.__BuildControlhdnResultType()
        __parser.AddParsedSubObject(__ctrl57)
        Dim __ctrl58 As HtmlInputHidden = Me.__BuildControlhdnReserveDateforDivStatus()
        __parser.AddParsedSubObject(__ctrl58)
        Dim __ctrl59 As HtmlInputHidden = Me.__BuildControlhdnScreenName()
        __parser.AddParsedSubObject(__ctrl59)
        Dim __ctrl60 As HtmlInputHidden = Me.__BuildControlhdnClickingType()
        __parser.AddParsedSubObject(__ctrl60)
        Dim __ctrl61 As HtmlInputHidden = Me.__BuildControlhdnClickedLabel()
        __parser.AddParsedSubObject(__ctrl61)
        Dim __ctrl62 As HtmlInputHidden = Me.__BuildControlhdnPreStr()
        __parser.AddParsedSubObject(__ctrl62)
        Dim __ctrl63 As HtmlInputHidden = Me.__BuildControlhdnLastNo()
        __parser.AddParsedSubObject(__ctrl63)
        Dim __ctrl64 As HtmlInputHidden = Me.__BuildControlhdnTestCode()
        __parser.AddParsedSubObject(__ctrl64)
        Dim __ctrl65 As HtmlInputHidden = Me.__BuildControlhdnWhetherAll()
        __parser.AddParsedSubObject(__ctrl65)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control2))
    End Sub

    Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & vbCrLf & "        <div id=""DivDate"" style=""position: absolute; top: 65px; left: 22%; width: 39%;""></div>" & vbCrLf & "            ")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(3).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 61075, 666, True)
        parameterContainer.Controls(4).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 61741, 264, True)
        parameterContainer.Controls(5).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 62005, 261, True)
        parameterContainer.Controls(6).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 62266, 261, True)
        parameterContainer.Controls(7).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 62527, 262, True)
        parameterContainer.Controls(8).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 62789, 265, True)
        parameterContainer.Controls(9).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 63054, 268, True)
        parameterContainer.Controls(10).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 63322, 266, True)
        parameterContainer.Controls(11).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 63588, 417, True)
        parameterContainer.Controls(12).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 64005, 467, True)
        parameterContainer.Controls(13).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 64472, 905, True)
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write(vbCrLf & "                        ")
        parameterContainer.Controls(15).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 65377, 692, True)
        parameterContainer.Controls(16).RenderControl(__w)
        __w.Write(vbCrLf & "                    </span>" & vbCrLf & "                    ")
        parameterContainer.Controls(17).RenderControl(__w)
        __w.Write(vbCrLf & "                    <div id=""divCtrlforPrint"" style=""display:none"">" & vbCrLf & "                    ")
        parameterContainer.Controls(18).RenderControl(__w)
        __w.Write(vbCrLf & "                    ")
        parameterContainer.Controls(19).RenderControl(__w)
        __w.Write(vbCrLf & "                    ")
        parameterContainer.Controls(20).RenderControl(__w)
        __w.Write(vbCrLf & "                    ")
        parameterContainer.Controls(21).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 66069, 1544, True)
        parameterContainer.Controls(22).RenderControl(__w)
        __w.Write(vbCrLf & "                            ")
        parameterContainer.Controls(23).RenderControl(__w)
        __w.Write(vbCrLf & "                            ")
        parameterContainer.Controls(24).RenderControl(__w)
        __w.Write(vbCrLf & "                            ")
        parameterContainer.Controls(25).RenderControl(__w)
        __w.Write(vbCrLf & "                            ")
        parameterContainer.Controls(26).RenderControl(__w)
        __w.Write(vbCrLf & "                             ")
        parameterContainer.Controls(27).RenderControl(__w)
        __w.Write(vbCrLf & "                            ")
        parameterContainer.Controls(28).RenderControl(__w)
        __w.Write(vbCrLf & "                           " & vbCrLf & "                            ")
        parameterContainer.Controls(29).RenderControl(__w)
        __w.Write(vbCrLf & "                            ")
        parameterContainer.Controls(30).RenderControl(__w)
        __w.Write(vbCrLf & "                            <img id=""imgSearch"" class=""NewButton"" " & vbCrLf & "                                onclick=""javascript:$('#")
        __w.Write(Me.btnSearchStatus.ClientID)
        Me.WriteUTF8ResourceString(__w, 67613, 1369, True)
        __w.Write(Me.btnSearchClear.ClientID)
        __w.Write("').trigger('click');"" accesskey=""C"" class=""NewButton"" />" & vbCrLf & "                    </div>" & vbCrLf & "                    </div>" & vbCrLf & "                    <div id=""DivContent"" style=""overflow-y: hidden; margin-top: 2px;"">" & vbCrLf & "                        ")
        parameterContainer.Controls(31).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 68982, 383, True)
        parameterContainer.Controls(32).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 69365, 459, True)
        parameterContainer.Controls(33).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 69824, 386, True)
        parameterContainer.Controls(34).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 70210, 2959, True)
        parameterContainer.Controls(35).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 73169, 1016, True)
        parameterContainer.Controls(36).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(37).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(38).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(39).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 74185, 450, True)
        parameterContainer.Controls(40).RenderControl(__w)
        __w.Write(vbCrLf & "            </div>" & vbCrLf & "            ")
        parameterContainer.Controls(41).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(42).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(43).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(44).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(45).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(46).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(47).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(48).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(49).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(50).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(51).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(52).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(53).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(54).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(55).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(56).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(57).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(58).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(59).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(60).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(61).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(62).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(63).RenderControl(__w)
        __w.Write(vbCrLf & "            ")
        parameterContainer.Controls(64).RenderControl(__w)
        __w.Write(vbCrLf & "        ")
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatepanel1() As UpdatePanel
        Dim __ctrl As UpdatePanel = New UpdatePanel()
        Me.Updatepanel1 = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
        __ctrl.ID = "Updatepanel1"
        Return __ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlContent2(ByVal __ctrl As Control)
        Dim __ctrl1 As UpdatePanel = Me.__BuildControlUpdatepanel1()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(__ctrl1)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderContent2))
    End Sub

    Private Sub __RenderContent2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 74635, 3739, True)
        __w.Write(Me.LBLselectedCNT.ClientID)
        Me.WriteUTF8ResourceString(__w, 78374, 1645, True)
        __w.Write(Me.LBLselectedCNT.ClientID)
        Me.WriteUTF8ResourceString(__w, 80019, 1839, True)
        __w.Write(Me.LBLprintRowStatus.ClientID)
        Me.WriteUTF8ResourceString(__w, 81858, 1136, True)
        __w.Write(Me.LBLprintRowStatus.ClientID)
        Me.WriteUTF8ResourceString(__w, 82994, 14725, True)
        __w.Write(DateTime.Today.ToString("dd/MM/yyyy"))
        Me.WriteUTF8ResourceString(__w, 97719, 381, True)
        parameterContainer.Controls(0).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 98100, 760, True)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As labresult_worklisthome_aspx)
        __ctrl.MasterPageFile = "~/LabResult/LabResultHome.master"
        __ctrl.EnableEventValidation = False
        Me.InitializeCulture()
        Me.AddContentTemplate("MasterHead", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
        Me.AddContentTemplate("DoctorContentPlaceHolder", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlContent2)))
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(labresult_worklisthome_aspx.__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(labresult_worklisthome_aspx.__fileDependencies)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 706226841
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
