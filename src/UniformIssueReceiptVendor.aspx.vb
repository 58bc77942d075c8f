Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core

''' <summary>
''' Code-behind for a page that records uniform items issued to or returned from a vendor. The
''' header fields and a repeater of item rows are posted back. Each row command rebuilds the rows
''' from the repeater's hidden inputs into a DataTable and rebinds it. On save, the rows are mapped
''' into header and detail objects and passed to LaundryBLL.
''' </summary>
Public Class Laundry_UniformIssueReceiptVendor
    Inherits System.Web.UI.Page

    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents ScriptManger1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents UpdateProgess1 As Global.System.Web.UI.UpdateProgress
    Protected WithEvents txtDocNo As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents tdDoc As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents txtDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtVendor As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Receives the vendor name when a saved document is loaded. The companion txtVendorHideList
    ''' holds the vendor code that cmdSave_Click sends as the header's Vendor.
    ''' </summary>
    Protected WithEvents txtVendorActiveList As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtVendorHideList As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Transaction type. With "I" the issue columns are shown and AddRow requires a non-zero issued
    ''' quantity. Any other value shows the return columns, and "R" requires a non-zero returned
    ''' quantity.
    ''' </summary>
    Protected WithEvents cmbType As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DataEntryRow_1 As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents txtRemarks As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents DataEntryRow_2 As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents txtDocNoSearch As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtDateSearch As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtEntryDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtVendorSearch As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtVendorActiveListSearch As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtVendorHideListSearch As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnSearch As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnClose As Global.System.Web.UI.WebControls.Button
    Protected WithEvents TxtInit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents grdList As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents SearchROW As Global.System.Web.UI.HtmlControls.HtmlTableRow
    ''' <summary>
    ''' EditRow sets this to "E" so the next AddRow overwrites the row whose SLno sits in the
    ''' footer's hidFootItemSlno instead of appending a row. AddRow resets it once that row is
    ''' found.
    ''' </summary>
    Protected WithEvents hdnMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents rptItemSelection As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents divRepeater As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents SummaryDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents LBLmsg As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Its Text doubles as a flag. initializeDatas sets it to "NotDone", and AddRow sets it to
    ''' "Done" once the list holds at least one item.
    ''' </summary>
    Protected WithEvents BTNforClear As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnClr As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents cmdSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents cmdCancel As Global.System.Web.UI.WebControls.Button
    Protected WithEvents cmdClear As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnPrint As Global.System.Web.UI.WebControls.Button
    Protected WithEvents cmdClose As Global.System.Web.UI.WebControls.Button
    Protected WithEvents DivBottomSave As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Holds the laundry parameter loaded by GetParameters. "N" means the cancellation reason is
    ''' typed into txtCancellationRemark; any other value means it is picked from ddlRemarks.
    ''' </summary>
    Protected WithEvents hdnEnableCancelfromMaster As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnCancelationReason As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtCancellationRemark As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents ddlRemarks As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CancelConfirm As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Page-level helper, used for the session check and for the cancel scripts. Most methods
    ''' create a local GenFunction for logging instead.
    ''' </summary>
    Dim objGenFun As New GenFunction

    ''' <summary>
    ''' On the first request, the query string selects one of three modes: open a saved document,
    ''' show the search panel, or start a blank entry. Postbacks skip this block and rely on view
    ''' state and the posted form.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Runs on every request, postbacks included, before any mode setup.
        objGenFun.CheckSession()
        If Not Page.IsPostBack Then
            Try
                ' This branch is taken when at least one of DoctrNo or TransType is present. A
                ' request carrying only Search falls to the next branch.
                If Not (IsNothing(Request("DoctrNo")) And IsNothing(Request("TransType"))) Then 'call from search page
                    ' Loads the cancellation parameter and, when needed, the reason list before
                    ' the document is shown, so the cancel controls are ready for a loaded
                    ' document.
                    GetParameters()
                    ' Set before loading, but ListGridViewforSearch replaces it with the type of
                    ' the first detail row whenever details exist.
                    cmbType.SelectedValue = Request("TransType")
                    ListGridViewforSearch(Request("DoctrNo").ToString().Trim)
                    ' Records the header lock in session so that every later item command
                    ' re-disables date, vendor and type in the browser.
                    Session.Add("statusBaseControl", "disabled")
                    btnPrint.Visible = True
                    tdDoc.Visible = True
                    txtVendor.Style.Add("width", "100%")
                ElseIf Not IsNothing(Request("Search")) Then 'search saved documents
                    SearchVisible()
                Else 'New Adition
                    DataEntryVisible()
                    ' Binds an empty repeater, so only the entry footer shows, and fetches the
                    ' next document number.
                    initializeDatas()
                    ' New entries start unlocked. rptItemSelection_ItemCommand reads this value on
                    ' every command.
                    Session("statusBaseControl") = "" 'to enable base controll date,vendor,type since new data
                End If
            Catch ex As Exception
                ' This local instance hides the page-level objGenFun inside the catch block. It is
                ' used only for logging.
                Dim objGenFun As New GenFunction

                objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Fetches the laundry parameter for the session's HOCODE into hdnEnableCancelfromMaster.
    ''' CancelConfirm_ServerClick reads that value to choose where the cancellation reason comes
    ''' from.
    ''' </summary>
    Sub GetParameters()
        Dim objparam As New LaundryBLL
        Dim list As String = objparam.LoadParameterForLaundry(Session("HOCODE"))
        hdnEnableCancelfromMaster.Value = list
        ' Any value other than "N" fills the reason dropdown. With "N" the dropdown is left
        ' untouched and the free-text remark is used instead.
        If (Not IsDBNull(hdnEnableCancelfromMaster.Value)) And (Not hdnEnableCancelfromMaster.Value = "N") Then
            Call loadCmnReasons()
        End If
    End Sub

    ''' <summary>
    ''' Replaces ddlRemarks with one entry per reason row, showing RSC_DESC and holding RS_CODE as
    ''' the value. CancelConfirm_ServerClick later sends the selected text, not the code.
    ''' </summary>
    Private Sub loadCmnReasons()
        Dim tblreason As New DataTable
        Dim objparam As New LaundryBLL
        tblreason = objparam.LoadCancelationReasonForLaundry()
        Dim row2 As DataRow
        With ddlRemarks
            .Items.Clear()
            For Each row2 In tblreason.Rows
                .Items.Add(New ListItem(CStr(row2("RSC_DESC")), CStr(row2("RS_CODE"))))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Switches to entry mode by showing the entry rows, save bar and item repeater and hiding the
    ''' search row. SearchVisible sets exactly the opposite values.
    ''' </summary>
    Sub DataEntryVisible()
        Try
            DataEntryRow_1.Visible = True
            DataEntryRow_2.Visible = True
            DivBottomSave.Visible = True
            divRepeater.Visible = True
            SearchROW.Visible = False
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    Sub SearchVisible()
        Try
            DataEntryRow_1.Visible = False
            DataEntryRow_2.Visible = False
            DivBottomSave.Visible = False
            divRepeater.Visible = False
            SearchROW.Visible = True
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub


    ''' <summary>
    ''' Prepares a blank document. It binds the empty item template, loads the next document number,
    ''' resets the BTNforClear flag and hides the document-number cell, which only saved documents
    ''' show.
    ''' </summary>
    Sub initializeDatas()
        Try
            Dim obj = New LaundryBLL
            FillRepeater()
            ' Val converts the returned number, so an empty or non-numeric result becomes 0 and is
            ' stored as the text "0".
            txtDocNo.Value = Val(obj.GetNextDocNoUnfrmIssueReturn(5))
            ' Resets the flag that AddRow sets to "Done" once an item exists.
            BTNforClear.Text = "NotDone"
            tdDoc.Visible = False
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Binds a zero-row table with the columns the item template reads, so the repeater renders its
    ''' header and footer entry row with no item rows. Returns True on success; if binding throws,
    ''' the error is logged and the default False is returned.
    ''' </summary>
    Private Function FillRepeater() As Boolean
        Try
            Dim tbl As New DataTable

            tbl.Columns.Add("SLno")
            tbl.Columns.Add("ItemCode")
            tbl.Columns.Add("ItemName")
            tbl.Columns.Add("IssuedQty")
            tbl.Columns.Add("IroningRate")
            tbl.Columns.Add("ReturnedQty")
            rptItemSelection.DataSource = tbl
            rptItemSelection.DataBind()
            Return True
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Function

    ''' <summary>
    ''' Registers a startup script that runs after this request, including partial postbacks through
    ''' the ScriptManager.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            ' Wraps the script in jQuery's ready handler when requested. Only the clearBaseRow
            ' command asks for this.
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ' The key combines the current time to the second with a value from Rnd. Several calls in
        ' one request therefore normally get distinct keys, so none is dropped as a duplicate, and
        ' they run in registration order.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    ''' <summary>
    ''' Handles the repeater's row commands. The item list exists only in each row's hidden inputs,
    ''' so AddRow and DeleteRow rebuild a fresh DataTable from those inputs, change it and rebind.
    ''' EditRow instead copies one row into the footer entry controls and leaves the list as it is.
    ''' </summary>
    Protected Sub rptItemSelection_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptItemSelection.ItemCommand
        Dim dt As DataTable 'table for rpt datasource
        Dim dr As DataRow 'row
        Try
            'table
            dt = New DataTable
            Dim i As Integer
            Dim j As Integer
            Dim intCount As Integer
            Dim Washcheck As String
            Dim Ironcheck As String
            ' Remembers whether the header was locked when the command arrived, so EditRow can
            ' repeat the lock scripts at its end.
            Dim exists As Boolean = False
            dt.Columns.Add("SLno")
            dt.Columns.Add("ItemCode")
            dt.Columns.Add("ItemName")
            dt.Columns.Add("IssuedQty")
            dt.Columns.Add("ReturnedQty")
            dt.Columns.Add("ForWash")
            dt.Columns.Add("WashRate")
            dt.Columns.Add("ForIron")
            dt.Columns.Add("IroningRate")
            dt.Columns.Add("WashAmount")
            dt.Columns.Add("IronAmount")
            dt.Columns.Add("Totalmount")
            ' Cleared on every command and set to "Y" only after AddRow completes.
            Me.ViewState("Added") = ""
            ' The session flag is "disabled" for loaded documents and after any earlier lock. The
            ' disable scripts are re-sent because the partial postback re-renders the controls.
            If Session("statusBaseControl").ToString() = "disabled" Then
                setBaseControlsDisabled()
                exists = True
            End If
            Select Case e.CommandName
                Case "AddRow"
                    ' The repeater's last control is its footer item. Calling FindControl from its
                    ' first child resolves the footer's entry controls (txtITEMS, quantities,
                    ' rates, checkboxes).
                    With rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0)
                        ' Validation runs before the list is touched, so a rejected entry leaves
                        ' the rows unchanged. Each failure warns, focuses the field and stops.
                        If CType(.FindControl("txtITEMS"), System.Web.UI.WebControls.TextBox).Text = "" Then
                            RunScript("ShowError('Warning','Item Name cannot be blank');")
                            CType(.FindControl("txtITEMS"), System.Web.UI.WebControls.TextBox).Focus()
                            Exit Sub
                        End If
                        ' Val returns 0 for empty or non-numeric text, so "", "0" and "abc" are
                        ' all rejected for an issue. A type other than "I" or "R" skips both
                        ' quantity checks.
                        If (cmbType.Text = "I" AndAlso Val(CType(.FindControl("txtIssuedQTY"), System.Web.UI.WebControls.TextBox).Text) = 0) Then
                            RunScript("ShowError('Warning','Issued Quantity Should not be zero');")
                            CType(.FindControl("txtIssuedQTY"), System.Web.UI.WebControls.TextBox).Focus()
                            Exit Sub
                        End If
                        If (cmbType.Text = "R" AndAlso Val(CType(.FindControl("txtReturnedQty"), System.Web.UI.WebControls.TextBox).Text) = 0) Then
                            RunScript("ShowError('Warning','Returned Quantity Should not be zero');")
                            CType(.FindControl("txtReturnedQty"), System.Web.UI.WebControls.TextBox).Focus()
                            Exit Sub
                        End If

                    End With

                    With rptItemSelection
                        dt.Clear()
                        ' Copies every existing row from its hidden inputs, renumbering SLno from
                        ' 1 in display order. Gaps left by earlier deletes are closed.
                        For i = 0 To rptItemSelection.Items.Count - 1
                            dr = dt.NewRow()
                            intCount = intCount + 1
                            dr.Item("SLno") = intCount
                            dr.Item("ItemCode") = CType(.Items(i).FindControl("hidItemCode"), HtmlInputHidden).Value
                            dr.Item("ItemName") = CType(.Items(i).FindControl("hidItemName"), HtmlInputHidden).Value
                            dr.Item("IssuedQty") = Val(CType(.Items(i).FindControl("hidIssuedQty"), HtmlInputHidden).Value)
                            ' Amounts and rates use FormatNumber with two decimals and no digit
                            ' grouping, so for example "1234.5" becomes "1234.50".
                            dr.Item("IroningRate") = FormatNumber(Val(CType(.Items(i).FindControl("hidIroningRate"), HtmlInputHidden).Value), 2, TriState.UseDefault, TriState.False)
                            dr.Item("ReturnedQty") = Val(CType(.Items(i).FindControl("hidReturnedQty"), HtmlInputHidden).Value)
                            Washcheck = DirectCast(rptItemSelection.Items(i).FindControl("hidForWashCheck"), HtmlInputHidden).Value
                            ' The hidden checkbox value must equal "true" exactly to give "Y". Any
                            ' other text, an empty value included, gives "N".
                            dr.Item("ForWash") = IIf(Washcheck = "true", "Y", "N")
                            dr.Item("WashRate") = FormatNumber(Val(CType(.Items(i).FindControl("hidWashRate"), HtmlInputHidden).Value), 2, TriState.UseDefault, TriState.False)
                            Ironcheck = DirectCast(rptItemSelection.Items(i).FindControl("hidIronRateCheck"), HtmlInputHidden).Value
                            dr.Item("ForIron") = IIf(Ironcheck = "true", "Y", "N")
                            ' This second assignment replaces the formatted value written above.
                            ' Math.Round(...,2).ToString keeps the shortest form, so "7.50" is
                            ' stored as "7.5".
                            dr.Item("IroningRate") = Math.Round(Val(CType(.Items(i).FindControl("hidIroningRate"), HtmlInputHidden).Value.Trim()), 2).ToString
                            dr.Item("WashAmount") = FormatNumber(Val(CType(.Items(i).FindControl("hidWashAmount"), HtmlInputHidden).Value), 2, TriState.UseDefault, TriState.False)
                            dr.Item("IronAmount") = FormatNumber(Val(CType(.Items(i).FindControl("hidIronAmount"), HtmlInputHidden).Value), 2, TriState.UseDefault, TriState.False)
                            dr.Item("Totalmount") = FormatNumber(Val(CType(.Items(i).FindControl("hidTotalAmount"), HtmlInputHidden).Value), 2, TriState.UseDefault, TriState.False)

                            dt.Rows.Add(dr)
                        Next

                    End With

                    With rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0)
                        ' In edit mode, if the footer's stored SLno matches a rebuilt row, that
                        ' row is updated in place. Otherwise a row is appended only when its item
                        ' code is not already listed. Example: with rows 1 to 3, editing row 2
                        ' stores "2" and mode "E", so row 2 is overwritten and the count stays at
                        ' 3.
                        If Not (dt.Select("SLno='" & CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value & "'").Count = 0) And hdnMode.Value = "E" Then
                            ' Leaving edit mode here makes the next add append a row unless
                            ' EditRow runs again.
                            hdnMode.Value = ""
                            dr = dt.Select("SLno='" & CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value & "'").FirstOrDefault()
                        Else
                            ' Duplicate guard for new rows. The columns are untyped, so the filter
                            ' compares item codes as text.
                            If dt.Select("ItemCode='" & CType(.FindControl("txtITEMhideList"), HtmlInputHidden).Value & "'").Count = 0 Then
                                dr = dt.NewRow()
                                intCount = intCount + 1
                                ' DataTable column lookup ignores case, so "SlNo" reaches the SLno
                                ' column. The new row gets the number after the last rebuilt row,
                                ' for example 4 when three rows exist.
                                dr.Item("SlNo") = intCount
                            Else
                                RunScript("ShowError('Warning','Item already added');")
                                CType(.FindControl("txtITEMS"), System.Web.UI.WebControls.TextBox).Focus()
                                Exit Sub
                            End If
                        End If

                        ' The same assignments serve both paths: they fill the new row or
                        ' overwrite the edited row, which is already part of dt.
                        dr.Item("ItemCode") = CType(.FindControl("txtITEMhideList"), HtmlInputHidden).Value
                        dr.Item("ItemName") = CType(.FindControl("txtITEMS"), System.Web.UI.WebControls.TextBox).Text
                        dr.Item("IssuedQty") = Val(CType(.FindControl("txtIssuedQTY"), System.Web.UI.WebControls.TextBox).Text)
                        dr.Item("ReturnedQty") = Val(CType(.FindControl("txtReturnedQty"), System.Web.UI.WebControls.TextBox).Text)
                        ' The footer checkboxes become "Y" or "N", matching the form the rebuilt
                        ' rows use.
                        dr.Item("ForWash") = IIf(Val(CType(.FindControl("chkWash"), System.Web.UI.WebControls.CheckBox).Checked) = True, "Y", "N")
                        dr.Item("WashRate") = FormatNumber(Val(CType(.FindControl("txtWashingRate"), System.Web.UI.HtmlControls.HtmlInputText).Value), 2, TriState.UseDefault, TriState.False)
                        dr.Item("ForIron") = IIf(Val(CType(.FindControl("chkIron"), System.Web.UI.WebControls.CheckBox).Checked) = True, "Y", "N")
                        dr.Item("IroningRate") = FormatNumber(Val(CType(.FindControl("txtIroningRate"), System.Web.UI.HtmlControls.HtmlInputText).Value), 2, TriState.UseDefault, TriState.False)
                        dr.Item("WashAmount") = FormatNumber(Val(CType(.FindControl("txtWashAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value), 2, TriState.UseDefault, TriState.False)
                        dr.Item("IronAmount") = FormatNumber(Val(CType(.FindControl("txtIronAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value), 2, TriState.UseDefault, TriState.False)
                        dr.Item("Totalmount") = FormatNumber(Val(CType(.FindControl("txtTotalAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value), 2, TriState.UseDefault, TriState.False)
                        ' Adds the row only when its code is absent. An edited row already belongs
                        ' to the table and must not be added twice.
                        If dt.Select("ItemCode='" & CType(.FindControl("txtITEMhideList"), HtmlInputHidden).Value & "'").Count = 0 Then
                            dt.Rows.Add(dr)
                        End If
                        ' Commits the pending changes so the table is bound as plain current rows.
                        dt.AcceptChanges()

                        rptItemSelection.DataSource = dt
                        rptItemSelection.DataBind()

                        ' The flag is raised only when the rebind produced at least one item.
                        If rptItemSelection.Items.Count > 0 Then
                            BTNforClear.Text = "Done"
                        End If

                        Me.ViewState("Added") = "Y"

                        ' Rebinding recreates the footer, so focus is set on the new item-name box
                        ' for the next entry.
                        rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0).FindControl("txtITEMS").Focus()

                    End With

                ' Rebuilds the list without the row whose hidden SLno equals the command argument,
                ' then renumbers the remaining rows. Example: deleting SLno 2 of 3 leaves the
                ' former rows 1 and 3, numbered 1 and 2.
                Case "DeleteRow"

                    With rptItemSelection
                        dt.Clear()
                        For j = 0 To rptItemSelection.Items.Count - 1
                            If e.CommandArgument <> CType(.Items(j).FindControl("hidSLno"), HtmlInputHidden).Value Then

                                dr = dt.NewRow()
                                intCount = intCount + 1
                                dr.Item("SLno") = intCount
                                dr.Item("ItemCode") = CType(.Items(j).FindControl("hidItemCode"), HtmlInputHidden).Value
                                dr.Item("ItemName") = CType(.Items(j).FindControl("hidItemName"), HtmlInputHidden).Value
                                dr.Item("IssuedQty") = Val(CType(.Items(j).FindControl("hidIssuedQty"), HtmlInputHidden).Value)
                                ' Unlike AddRow, rates here are plain Val numbers, so "7.50" is
                                ' kept as 7.5. Amounts are still formatted to two decimals.
                                dr.Item("IroningRate") = Val(CType(.Items(j).FindControl("hidIroningRate"), HtmlInputHidden).Value)
                                dr.Item("ReturnedQty") = Val(CType(.Items(j).FindControl("hidReturnedQty"), HtmlInputHidden).Value)
                                Washcheck = DirectCast(rptItemSelection.Items(j).FindControl("hidForWashCheck"), HtmlInputHidden).Value
                                dr.Item("ForWash") = IIf(Washcheck = "true", "Y", "N")
                                dr.Item("WashRate") = Val(CType(.Items(j).FindControl("hidWashRate"), HtmlInputHidden).Value)
                                Ironcheck = DirectCast(rptItemSelection.Items(j).FindControl("hidIronRateCheck"), HtmlInputHidden).Value
                                dr.Item("ForIron") = IIf(Ironcheck = "true", "Y", "N")
                                dr.Item("IroningRate") = Val(CType(.Items(j).FindControl("hidIroningRate"), HtmlInputHidden).Value)
                                dr.Item("WashAmount") = FormatNumber(Val(CType(.Items(j).FindControl("hidWashAmount"), HtmlInputHidden).Value), 2, TriState.UseDefault, TriState.False)
                                dr.Item("IronAmount") = FormatNumber(Val(CType(.Items(j).FindControl("hidIronAmount"), HtmlInputHidden).Value), 2, TriState.UseDefault, TriState.False)
                                dr.Item("Totalmount") = FormatNumber(Val(CType(.Items(j).FindControl("hidTotalAmount"), HtmlInputHidden).Value), 2, TriState.UseDefault, TriState.False)
                                dt.Rows.Add(dr)
                            End If
                        Next
                        dt.AcceptChanges()

                        rptItemSelection.DataSource = dt
                        rptItemSelection.DataBind()

                        rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0).FindControl("txtITEMS").Focus()
                    End With
                ' Only loads the chosen row into the footer. The list is not rebound here; mode
                ' "E" and hidFootItemSlno tell the next AddRow which row to overwrite.
                Case "EditRow"
                    hdnMode.Value = "E"

                    With rptItemSelection
                        dt.Clear()
                        For j = 0 To rptItemSelection.Items.Count - 1
                            If e.CommandArgument = CType(.Items(j).FindControl("hidSLno"), HtmlInputHidden).Value Then

                                With rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0)
                                    ' dt has no rows in this branch, so the filter always finds
                                    ' nothing and the copy always runs for the matching row.
                                    If dt.Select("ItemCode='" & CType(.FindControl("txtITEMhideList"), HtmlInputHidden).Value & "'").Count = 0 Then
                                        CType(.FindControl("txtITEMactiveList"), HtmlInputHidden).Value = CType(rptItemSelection.Items(j).FindControl("hidItemName"), HtmlInputHidden).Value
                                        CType(.FindControl("txtITEMS"), System.Web.UI.WebControls.TextBox).Text = CType(rptItemSelection.Items(j).FindControl("hidItemName"), HtmlInputHidden).Value
                                        CType(.FindControl("txtITEMhideList"), HtmlInputHidden).Value = CType(rptItemSelection.Items(j).FindControl("hidItemCode"), HtmlInputHidden).Value
                                        CType(.FindControl("txtIssuedQTY"), System.Web.UI.WebControls.TextBox).Text = CType(rptItemSelection.Items(j).FindControl("hidIssuedQty"), HtmlInputHidden).Value
                                        CType(.FindControl("txtReturnedQty"), System.Web.UI.WebControls.TextBox).Text = CType(rptItemSelection.Items(j).FindControl("hidReturnedQty"), HtmlInputHidden).Value

                                        Washcheck = DirectCast(rptItemSelection.Items(j).FindControl("hidForWashCheck"), HtmlInputHidden).Value
                                        ' Assigning the hidden string to Checked relies on VB
                                        ' string-to-Boolean conversion, which accepts "true" and
                                        ' "false".
                                        CType(.FindControl("chkWash"), System.Web.UI.WebControls.CheckBox).Checked = Washcheck
                                        Ironcheck = DirectCast(rptItemSelection.Items(j).FindControl("hidIronRateCheck"), HtmlInputHidden).Value
                                        CType(.FindControl("chkIron"), System.Web.UI.WebControls.CheckBox).Checked = Ironcheck
                                        CType(.FindControl("txtWashingRate"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptItemSelection.Items(j).FindControl("hidWashRate"), HtmlInputHidden).Value
                                        CType(.FindControl("txtIroningRate"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptItemSelection.Items(j).FindControl("hidIroningRate"), HtmlInputHidden).Value
                                        CType(.FindControl("txtWashAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptItemSelection.Items(j).FindControl("hidWashAmount"), HtmlInputHidden).Value
                                        CType(.FindControl("txtIronAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptItemSelection.Items(j).FindControl("hidIronAmount"), HtmlInputHidden).Value
                                        CType(.FindControl("txtTotalAmt"), System.Web.UI.HtmlControls.HtmlInputText).Value = CType(rptItemSelection.Items(j).FindControl("hidTotalAmount"), HtmlInputHidden).Value
                                        ' Stores the row's SLno in the footer, where AddRow looks
                                        ' for it to update the same row.
                                        CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value = CType(rptItemSelection.Items(j).FindControl("hidSLno"), HtmlInputHidden).Value
                                    End If
                                End With
                            End If
                        Next

                        rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0).FindControl("txtITEMS").Focus()
                    End With
                    ' Re-applies the header lock after the footer has been refilled for a locked
                    ' document.
                    If (exists = True) Then setBaseControlsDisabled()
                Case "clearBaseRow"
                    ' Clears the footer text inputs in the browser once the DOM is ready. The
                    ' selectors assume the footer controls render with the rptItemSelection_ id
                    ' prefix.
                    RunScript("$('#rptItemSelection_txtITEMS').val('');$('#rptItemSelection_txtIssuedQTY').val('');$('#rptItemSelection_txtIroningRate').val('');$('#rptItemSelection_txtWashingRate').val('');$('#rptItemSelection_txtReturnedQty').val('');", True)
                    With rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0)
                        rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0).FindControl("txtITEMS").Focus()
                    End With

            End Select
        Catch ex As Exception
            ' Shows the exception text as a browser warning as well as writing it to the log.
            RunScript("ShowError('Warning','" & ex.Message & "');")
            Dim objGenFUn As New GenFunction
            objGenFUn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally
            ' Finally also runs after the early Exit Sub returns, so column visibility matches the
            ' selected type after every command, including rejected ones.
            If cmbType.SelectedValue = "I" Then
                RunScript("$('.IssueColumn').show();$('.ReturnColumn').hide();")
            Else
                RunScript("$('.IssueColumn').hide();$('.ReturnColumn').show();")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Locks date, vendor and type only in the browser, through scripts. The session flag makes
    ''' later item commands repeat the lock, because each partial render restores the controls.
    ''' </summary>
    Sub setBaseControlsDisabled()
        Try
            RunScript("$('#txtDate').attr('disabled', 'disabled');")
            RunScript("$('#txtVendor').attr('disabled', 'disabled');")

            RunScript("$('#cmbType').attr('disabled', 'disabled');")

            Session("statusBaseControl") = "disabled"
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Removes the disabled attribute from date and vendor and clears the session flag. clear()
    ''' calls it so a fresh document's header can be edited.
    ''' </summary>
    Sub setBaseControlsEnabled()
        Try
            RunScript("$('#txtDate').removeAttr('disabled');")
            RunScript("$('#txtVendor').removeAttr('disabled');")

            Session("statusBaseControl") = ""
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the document in stages. A pending footer entry is added first, the header is
    ''' validated, one detail object is built per repeater row, and LaundryBLL saves them. On
    ''' success the form is reset for the next document.
    ''' </summary>
    Protected Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Disables the button in the browser while the request runs. The Finally block always
        ' re-enables it.
        RunScript("$('#cmdSave').attr('disabled', 'disabled');")
        Try
            ' A non-empty item name means an entry is still in the footer. The handler is called
            ' with the same arguments the footer's imgAdd button would raise, so the entry passes
            ' AddRow's checks before saving.
            If CType(rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0).FindControl("txtITEMS"), System.Web.UI.WebControls.TextBox).Text <> "" Then
                Dim imgbtn As ImageButton = rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0).FindControl("imgAdd")
                Dim cmdArg As New CommandEventArgs(imgbtn.CommandName, imgbtn.CommandArgument)
                Dim reArg As RepeaterCommandEventArgs = New RepeaterCommandEventArgs(rptItemSelection.Controls(rptItemSelection.Controls.Count - 1), imgbtn, cmdArg)
                rptItemSelection_ItemCommand(imgbtn, reArg)
            End If

            ' validateHeader returns True when a check failed, so True ends the save here. Its
            ' warnings have already been queued.
            Dim ifValidateHeader As Boolean = validateHeader()
            If ifValidateHeader = True Then Exit Sub
            Dim objDtoIssue = New LLuniformIssueReturnVendorDtoHDR
            Dim objDtoIssueDtl = New LLuniformIssueReturnVendorDtoDTL
            Dim objDtoIssueLst = New List(Of LLuniformIssueReturnVendorDtoDTL)
            Dim obj = New LaundryBLL
            Dim objgen As New GenFunction()
            Dim refDate As DateTime
            Dim isSaved As Boolean = False
            ' Parses the date as dd/MM/yyyy, for example "05/03/2024" gives 5 March. Unparseable
            ' text throws, and the catch block shows "Invalid Transaction Date".
            If Not txtDate.Value = "" AndAlso Not objgen.ConvertToDate(txtDate.Value, refDate, "dd/MM/yyyy") Then Throw New Exception("Invalid Transaction Date")

            ' Serial and reference numbers both come from the document number through Val.
            objDtoIssue.SerialNo = Val(txtDocNo.Value)
            objDtoIssue.ReferenceNo = Val(txtDocNo.Value)
            objDtoIssue.ReferenceDate = refDate
            objDtoIssue.Remarks = txtRemarks.Value.Trim
            objDtoIssue.User = Session("UserCode")
            objDtoIssue.Vendor = txtVendorHideList.Value
            objDtoIssue.MhCode = Session("HoCode")

            With rptItemSelection
                For i As Int32 = 0 To rptItemSelection.Items.Count - 1
                    objDtoIssueDtl = New LLuniformIssueReturnVendorDtoDTL
                    objDtoIssueDtl.SerialNo = objDtoIssue.SerialNo
                    ' Detail values are read from the same hidden inputs that AddRow and DeleteRow
                    ' write, so they reflect the rebound list, including any row the pending add
                    ' just created.
                    objDtoIssueDtl.ListingNo = CType(.Items(i).FindControl("hidSLno"), HtmlInputHidden).Value
                    objDtoIssueDtl.Item = CType(.Items(i).FindControl("hidItemCode"), HtmlInputHidden).Value
                    objDtoIssueDtl.IssuedQty = CType(.Items(i).FindControl("hidIssuedQty"), HtmlInputHidden).Value
                    objDtoIssueDtl.ReturnedQty = CType(.Items(i).FindControl("hidReturnedQty"), HtmlInputHidden).Value
                    objDtoIssueDtl.Vendor = objDtoIssue.Vendor
                    objDtoIssueDtl.MhCode = Session("HoCode")
                    Dim Washcheck = DirectCast(rptItemSelection.Items(i).FindControl("hidForWashCheck"), HtmlInputHidden).Value
                    Dim Ironcheck = DirectCast(rptItemSelection.Items(i).FindControl("hidIronRateCheck"), HtmlInputHidden).Value
                    ' Rebuilt from the hidden checkbox text; "true" gives "Y" and anything else
                    ' gives "N".
                    objDtoIssueDtl.ForIron = IIf(Ironcheck = "true", "Y", "N")
                    objDtoIssueDtl.ForWash = IIf(Washcheck = "true", "Y", "N")
                    objDtoIssueDtl.IronRate = CType(.Items(i).FindControl("hidIroningRate"), HtmlInputHidden).Value
                    objDtoIssueDtl.WashRate = CType(.Items(i).FindControl("hidWashRate"), HtmlInputHidden).Value
                    objDtoIssueDtl.IronAmount = CType(.Items(i).FindControl("hidIronAmount"), HtmlInputHidden).Value
                    objDtoIssueDtl.WashAmount = CType(.Items(i).FindControl("hidWashAmount"), HtmlInputHidden).Value
                    objDtoIssueDtl.TotalAmount = CType(.Items(i).FindControl("hidTotalAmount"), HtmlInputHidden).Value
                    ' Every detail row takes the one type selected in cmbType, so a save holds a
                    ' single transaction type.
                    objDtoIssueDtl.TransType = cmbType.SelectedValue
                    objDtoIssueLst.Add(objDtoIssueDtl)
                Next
            End With

            objDtoIssue.ItemList = objDtoIssueLst

            ' validateHeader has already rejected an empty list, so this fallback warning is
            ' reached only if the repeater is empty here.
            If rptItemSelection.Items.Count > 0 Then
                RunScript("$('#cmdSave').attr('disabled', 'disabled');")
                isSaved = obj.SaveLLuniformIssueReturnVendor(objDtoIssue)
            Else
                isSaved = False
                RunScript("ShowError('Warning','No Data to Save.');")
            End If

            ' After a successful save, clear() starts a new document with the next number. After a
            ' failure the entered rows stay in place for another attempt.
            If isSaved = True Then
                RunScript("ShowError('Info','Data saved successfully');")
                clear()
            Else
                RunScript("ShowError('Warning','Sorry, Unable to save...Something went wrong ');")
                RunScript("$('#cmdSave').removeAttr('disabled');")
            End If

        Catch ex As Exception
            RunScript("ShowError('Error','" & ex.Message & "');")
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally
            ' Always re-enables the save button and restores the issue or return column
            ' visibility, whatever the outcome.
            RunScript("$('#cmdSave').removeAttr('disabled');")
            If cmbType.SelectedValue = "I" Then
                RunScript("$('.IssueColumn').show();$('.ReturnColumn').hide();")
            Else
                RunScript("$('.IssueColumn').hide();$('.ReturnColumn').show();")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Searches saved documents by reference date, entry date, vendor text and document number. An
    ''' empty date box leaves its DateTime at Nothing (DateTime.MinValue), an empty vendor passes
    ''' "", and an empty document number becomes 0 through Val.
    ''' </summary>
    Sub fillGrid()
        Dim dtSearchResult As DataTable
        Dim refDate As DateTime = Nothing
        Dim entryDate As DateTime = Nothing
        Try
            Dim obj As New LaundryBLL
            Dim objGenFun As New GenFunction

            Dim vendor As String = ""

            ' Both dates use dd/MM/yyyy. An unparseable date throws, and the catch block shows the
            ' message instead of searching.
            If Not txtDateSearch.Value = "" AndAlso Not objGenFun.ConvertToDate(txtDateSearch.Value, refDate, "dd/MM/yyyy") Then Throw New Exception("Invalid Transaction Date")
            If Not txtEntryDate.Value = "" AndAlso Not objGenFun.ConvertToDate(txtEntryDate.Value, entryDate, "dd/MM/yyyy") Then Throw New Exception("Invalid Transaction Date")

            If txtVendorSearch.Value <> "" Then vendor = txtVendorSearch.Value
            dtSearchResult = obj.GetSearchGridUnifromIRVendor(refDate, entryDate, vendor, Val(txtDocNoSearch.Value()), Nothing, Nothing)
            ' Only a Nothing result clears the grid and shows "No data exists". A returned table,
            ' even one with no rows, is bound as it is.
            If IsNothing(dtSearchResult) Then
                grdList.DataSource = Nothing
                grdList.DataBind()
                RunScript("ShowError('Error','No data exists');")
            Else
                grdList.DataSource = dtSearchResult
                grdList.DataBind()
            End If

        Catch ex As Exception
            RunScript("ShowError('Error','" & ex.Message & "');")
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Runs the search with the current filter values. fillGrid reports its own errors, so this
    ''' catch only logs.
    ''' </summary>
    Protected Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Try
            fillGrid()
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Leaves the search panel for entry mode with a fresh document.
    ''' </summary>
    Protected Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Try
            DataEntryVisible()
            clear()
            RunScript("forFocusingCursor();")
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Starts a new document. It clears vendor and remarks, unbinds the items, re-runs
    ''' initializeDatas for a new number and empty template, re-enables saving and the header
    ''' fields, and hides the print button.
    ''' </summary>
    Sub clear()
        Try
            txtVendor.Text = ""
            txtRemarks.Value = ""
            rptItemSelection.DataSource = Nothing
            rptItemSelection.DataBind()
            ' Must follow the unbind, because initializeDatas rebinds the empty template that
            ' supplies the footer entry row.
            initializeDatas()
            RunScript("forFocusingCursor();")
            RunScript("$('#cmdSave').removeAttr('disabled');") 'to enable save button
            setBaseControlsEnabled()
            btnPrint.Visible = False
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the form for a new document and restores column visibility for the selected type.
    ''' </summary>
    Protected Sub cmdClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClear.Click
        Try
            clear()
            RunScript("forFocusingCursor();")
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally
            If cmbType.SelectedValue = "I" Then
                RunScript("$('.IssueColumn').show();$('.ReturnColumn').hide();")
            Else
                RunScript("$('.IssueColumn').hide();$('.ReturnColumn').show();")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Closes the jQuery UI dialog with id CallingPageDiv in the parent window, which is the page
    ''' this one is shown inside.
    ''' </summary>
    Protected Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Try
            RunScript("window.parent.$('#CallingPageDiv').dialog('close');")
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Empties the item list. When rows exist it rebinds the blank template so the footer entry row
    ''' stays available, then puts focus on remarks.
    ''' </summary>
    Protected Sub BTNforClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTNforClear.Click
        Try
            If rptItemSelection.Items.Count > 0 Then
                rptItemSelection.DataSource = Nothing
                rptItemSelection.DataBind()
                FillRepeater()
                txtRemarks.Focus()
            Else
                txtRemarks.Focus()
            End If
            ' For a DropDownList, Text returns the selected value, so this test matches the
            ' SelectedValue checks used elsewhere.
            If cmbType.Text = "I" Then
                RunScript("$('.IssueColumn').show(); $('.ReturnColumn').hide();")
            Else
                RunScript("$('.IssueColumn').hide();$('.ReturnColumn').show();")
            End If
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any check fails. Every check runs, so each problem gets its own warning,
    ''' and focus ends on vendor if both date and vendor are blank. If an exception occurs it is
    ''' logged and the default False is returned.
    ''' </summary>
    Function validateHeader() As Boolean
        Try
            Dim ifValidationFailed As Boolean = False
            If txtDate.Value = "" Then
                RunScript("ShowError('Warning','Reference Date cannot be blank');")
                txtDate.Focus()
                ifValidationFailed = True
            End If
            If txtVendor.Text = "" Then
                RunScript("ShowError('Warning','Vendor Name cannot be blank');")
                txtVendor.Focus()
                ifValidationFailed = True
            End If

            ' initializeDatas normally fills the document number, so this check fires only when
            ' that value is empty.
            If txtDocNo.Value = "" Then
                RunScript("ShowError('Warning','Cannot be proceed since Doc# is blank');")
                ifValidationFailed = True
            End If

            If rptItemSelection.Items.Count <= 0 Then
                RunScript("ShowError('Warning','Cannot be proceed since items not included');")
                ifValidationFailed = True
            End If

            Return ifValidationFailed
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Function
    ''' <summary>
    ''' The grid keeps no data source across postbacks, so changing page re-runs the search with the
    ''' filter boxes' current values.
    ''' </summary>
    Protected Sub grdList_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdList.PageIndexChanging
        Try
            grdList.PageIndex = e.NewPageIndex
            fillGrid()
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' EditItem loads the chosen document into the entry form and locks its header. DeleteItem only
    ''' asks for confirmation in the browser; nothing is deleted in this handler.
    ''' </summary>
    Protected Sub grdList_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdList.RowCommand
        Try
            If e.CommandName = "EditItem" Then
                ListGridViewforSearch(e.CommandArgument)
                Session.Add("statusBaseControl", "disabled")
                tdDoc.Visible = True
                btnPrint.Visible = True

            ElseIf e.CommandName = "DeleteItem" Then
                ' The message contains HTML line breaks and bold tags, which the client-side
                ' Confirmation function is expected to render.
                Dim msg As String = "Doc No. - <b>" & e.CommandArgument.ToString() & "</b> will be deleted. Are you sure want to continue?" & "<br/><br/>"
                RunScript("Confirmation('" & msg & "');")
            End If
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Loads a saved document into the entry form. Header fields come from the header table, and
    ''' item rows are filtered to the transaction type of the first detail row. When Val of the
    ''' argument is not positive, nothing is queried; both tables stay empty and the page just
    ''' switches to entry mode.
    ''' </summary>
    Sub ListGridViewforSearch(ByVal DocNumSearch As String)
        Try
            Dim obj = New LaundryBLL
            Dim dtHeader As New DataTable
            Dim dtDetails As New DataTable

            'Populating Header
            If (Val(DocNumSearch) > 0) Then
                'HEADER
                dtHeader = obj.GetHeaderSearchResult(Val(DocNumSearch), "UniformIssueReturnVendorHDR")

                'DETAILS
                dtDetails = obj.GetDtlsSearchResult(Val(DocNumSearch), "UniformIssueReturnVendorHDR", Nothing, Nothing)

                ' Fills the header only when a header row exists. Remarks are copied only when not
                ' DBNull, so a stale remark can remain.
                If dtHeader.Rows.Count > 0 Then
                    txtDate.Value = Format(dtHeader.Rows(0)("UIRVD_REFDATE"), "dd/MM/yyyy")
                    txtDocNo.Value = dtHeader.Rows(0)("UIRVN_SERIAL").ToString
                    txtVendor.Text = CType(dtHeader.Rows(0)("VENDORNAME"), String)
                    txtVendorActiveList.Value = CType(dtHeader.Rows(0)("VENDORNAME"), String)
                    txtVendorHideList.Value = CType(dtHeader.Rows(0)("UIRVC_Vendor_CODE"), String)
                    If (Not IsDBNull(dtHeader.Rows(0)("UIRVC_REMARKS"))) Then
                        txtRemarks.Value = CType(dtHeader.Rows(0)("UIRVC_REMARKS"), String)
                    End If
                    ' Locks the header in the browser so a loaded document's date, vendor and type
                    ' are shown read-only.
                    setBaseControlsDisabled()
                End If
            End If
            ' Example: if the details hold "I" and "R" rows and the first row is "R", only the "R"
            ' rows are shown and the type is set to "R".
            If dtDetails.Rows.Count > 0 Then
                cmbType.SelectedValue = CType(dtDetails.Rows(0)("TRANSTYPE"), String)
                ' Binds a DataRow array, which the repeater accepts as an enumerable data source.
                rptItemSelection.DataSource = dtDetails.Select("TRANSTYPE ='" & (cmbType.SelectedValue) & "'")
                rptItemSelection.DataBind()
            End If

            'change entry mode
            DataEntryVisible()
        Catch ex As Exception
            Dim objGenFun As New GenFunction
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally
            ' Runs in Finally so the column visibility matches the type even when loading fails.
            If cmbType.SelectedValue = "I" Then
                RunScript("$('.IssueColumn').show();$('.ReturnColumn').hide();")
            Else
                RunScript("$('.IssueColumn').hide();$('.ReturnColumn').show();")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Unbinds the item list. Unlike BTNforClear_Click, it does not rebind the empty template
    ''' afterwards.
    ''' </summary>
    Protected Sub btnClr_Click(sender As Object, e As EventArgs) Handles btnClr.ServerClick
        rptItemSelection.DataSource = Nothing
        rptItemSelection.DataBind()

    End Sub
    ''' <summary>
    ''' Cancels the loaded document with a reason. The reason is the free-text remark when the
    ''' parameter is "N" and the selected dropdown text otherwise. On success an info message shows
    ''' and the parent dialog closes after five seconds.
    ''' </summary>
    Protected Sub CancelConfirm_ServerClick(sender As Object, e As EventArgs) Handles CancelConfirm.ServerClick
        Dim objBLL As New LaundryBLL
        Dim docno As String = txtDocNo.Value
        Dim cReason As String = ""
        If hdnEnableCancelfromMaster.Value = "N" Then
            cReason = txtCancellationRemark.Value
        Else
            cReason = ddlRemarks.SelectedItem.Text
        End If
        ' Integer.Parse requires txtDocNo to hold a whole number, such as the value set when a
        ' saved document is loaded.
        Dim cancelled As Boolean = objBLL.CancelLaundryRequest(Integer.Parse(docno), Session("UserCode"), cReason)
        If cancelled = True Then
            ' Uses GenFunction's own RunScript overload on the page-level instance, not this
            ' page's RunScript.
            objGenFun.RunScript(Me, "ShowError('Informtion','Uniform Request Cancelled');" +
                                        "setTimeout(function(){window.parent.$('#CallingPageDiv').dialog('close');},5000);", False)
        Else
            objGenFun.RunScript(Me, "ShowError('Error','Unable to  Cancel  Uniform Request')", False)
        End If
    End Sub

End Class
