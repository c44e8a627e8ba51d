' Maintains a mapping of departments, nursing stations, theatre outlets and other outlets for a
' hospital. The entries are edited in four repeaters and saved together with the outlet chosen in
' ddlLLOutlet. On the first request LoadGrids splits the saved rows by DOC_TYPE into the
' repeaters, and the two drop-downs are filled. Each repeater's ItemCommand handler rebuilds a
' DataTable from the hidden inputs of the rendered items, adds, edits or flags a row, rebinds, and
' rewrites a comma-separated code list in a hidden field. Saved rows that are removed stay in the
' repeater, hidden by ItemDataBound, so btnSave_Click still sends them with their Removed flag.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Reflection
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Partial Class Laundry_DeptOutletMapping
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper for the whole page: it shows client-side messages through its RunScript and
    ''' writes caught exceptions to the log file.
    ''' </summary>
    Dim _genFun As New GenFunction


    ''' <summary>
    ''' Runs the loaders only on the first request. On postbacks the repeaters and drop-downs come
    ''' back from view state and the hidden inputs, so calling the loaders again would discard any
    ''' adds or deletes not yet saved.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            LoadGrids()
            LoadLLoutlets()
            LoadHospital()
        End If
    End Sub
    ''' <summary>
    ''' Reads every saved mapping row for the session's hospital code as one table and splits it by
    ''' DOC_TYPE into four tables, one per repeater, renaming columns to match each repeater's
    ''' bindings. After each bind it rebuilds that repeater's comma-separated code list in a hidden
    ''' field. btnSave_Click also calls it after a successful save, so the grids then show what the
    ''' store returns.
    ''' </summary>
    Private Sub LoadGrids()
        'GetSavedOutlets
        Dim objLaundry As New LaundryBLL()
        ' The grids follow Session("HoCode"), while btnSave_Click takes the hospital code from
        ' ddlHospital.
        Dim dtLoadOutlets As DataTable = objLaundry.GetSavedOutlets(Session("HoCode"))
        ' With no saved rows, each repeater is bound to an empty table so that only its template
        ' rows render. The hidden code lists are not written in this branch, so they keep whatever
        ' value they already had.
        If dtLoadOutlets.Rows.Count > 0 Then
            Dim row As DataRow
            'Department
            Dim newDeptTable As New DataTable()
            newDeptTable.Columns.Add("DP_CODE")
            newDeptTable.Columns.Add("DP_NAME")
            newDeptTable.Columns.Add("Removed")
            newDeptTable.Columns.Add("Saved")
            ' Only department rows take their code from DP_CODE; the other three groups read
            ' OU_CODE, and all four read their display name from DEPNAME.
            Dim Dr() As DataRow = dtLoadOutlets.Select("[DOC_TYPE]='D'")
            For Each dr1 As DataRow In Dr
                row = newDeptTable.NewRow()
                row("DP_CODE") = dr1("DP_CODE")
                row("DP_NAME") = dr1("DEPNAME")
                row("Removed") = dr1("REMOVED")
                row("Saved") = dr1("SAVED")
                newDeptTable.Rows.Add(row)
            Next
            ' DataBind raises rptDepartments_ItemDataBound for each row, which hides rows whose
            ' Removed value is 1.
            Me.rptDepartments.DataSource = newDeptTable
            rptDepartments.DataBind()
            ' Each code is appended with a leading comma, starting from "-1", the field's first
            ' value. With codes D1 and D2 the result is "-1,D1,D2". The delete handlers remove
            ' ",code,", so they depend on that comma-separated format.
            Dim value As String = "-1"
            ' Items still holds the rows that ItemDataBound made invisible, so the codes of
            ' removed rows are part of this list too.
            For i As Integer = 0 To rptDepartments.Items.Count - 1
                With rptDepartments
                    value = value + "," + DirectCast(.Items(i).FindControl("hdnDpCode"), HtmlInputHidden).Value
                End With
            Next
            hdnDeptId.Value = value

            'Ns
            Dim newNSTable As New DataTable()
            newNSTable.Columns.Add("NS_CODE")
            newNSTable.Columns.Add("NS_NAME")
            newNSTable.Columns.Add("Removed")
            newNSTable.Columns.Add("Saved")
            ' Nursing station rows have DOC_TYPE 'N'. Their code comes from OU_CODE and is bound
            ' as NS_CODE.
            Dim DrNs() As DataRow = dtLoadOutlets.Select("[DOC_TYPE]='N'")
            For Each dr2 As DataRow In DrNs
                row = newNSTable.NewRow()
                row("NS_CODE") = dr2("OU_CODE")
                row("NS_NAME") = dr2("DEPNAME")
                row("Removed") = dr2("REMOVED")
                row("Saved") = dr2("SAVED")
                newNSTable.Rows.Add(row)
            Next

            Me.rptNs.DataSource = newNSTable
            rptNs.DataBind()
            ' Built the same way as the department list, for example "-1,N1,N2", and read again by
            ' the DeleteNS case.
            Dim valueNS As String = "-1"
            For ns As Integer = 0 To rptNs.Items.Count - 1
                With rptNs
                    valueNS = valueNS + "," + DirectCast(.Items(ns).FindControl("hdnNSCode"), HtmlInputHidden).Value
                End With
            Next
            hdnNsId.Value = valueNS

            'Theat
            Dim NewThTable As New DataTable()
            NewThTable.Columns.Add("TH_CODE")
            NewThTable.Columns.Add("THC_DESC")
            NewThTable.Columns.Add("Removed")
            NewThTable.Columns.Add("Saved")
            ' Theatre rows have DOC_TYPE 'T' and go to rptTheat under TH_CODE and THC_DESC.
            Dim DrTh() As DataRow = dtLoadOutlets.Select("[DOC_TYPE]='T'")
            For Each dr3 As DataRow In DrTh
                row = NewThTable.NewRow()
                row("TH_CODE") = dr3("OU_CODE")
                row("THC_DESC") = dr3("DEPNAME")
                row("Removed") = dr3("REMOVED")
                row("Saved") = dr3("SAVED")
                NewThTable.Rows.Add(row)
            Next
            rptTheat.DataSource = NewThTable
            rptTheat.DataBind()
            ' Theatre code list, in the same "-1,code,code" form that the DeleteTheat case edits.
            Dim valueTH As String = "-1"
            For th As Integer = 0 To rptTheat.Items.Count - 1
                With rptTheat
                    valueTH = valueTH + "," + DirectCast(.Items(th).FindControl("hdnthcode"), HtmlInputHidden).Value
                End With
            Next
            hdnTheatId.Value = valueTH


            'Other
            Dim newOtherTable As New DataTable()
            newOtherTable.Columns.Add("OU_CODE")
            newOtherTable.Columns.Add("OUC_DESC")
            newOtherTable.Columns.Add("OUC_TYPE")
            newOtherTable.Columns.Add("Removed")
            newOtherTable.Columns.Add("Saved")
            ' Both 'O' and 'C' rows share one repeater. DOC_TYPE is kept in OUC_TYPE so that
            ' btnSave_Click can send each row back with its own type through hdnOuType.
            Dim DrOther() As DataRow = dtLoadOutlets.Select("[DOC_TYPE] in ('O','C')")
            For Each dr4 As DataRow In DrOther
                row = newOtherTable.NewRow()
                row("OU_CODE") = dr4("OU_CODE")
                row("OUC_DESC") = dr4("DEPNAME")
                row("OUC_TYPE") = dr4("DOC_TYPE")
                row("Removed") = dr4("REMOVED")
                row("Saved") = dr4("SAVED")
                newOtherTable.Rows.Add(row)
            Next
            rptOtherout.DataSource = newOtherTable
            rptOtherout.DataBind()
            ' Code list for the other outlets repeater, edited by the DeleteOther case.
            Dim valueOTh As String = "-1"
            For OTH As Integer = 0 To rptOtherout.Items.Count - 1
                With rptOtherout
                    valueOTh = valueOTh + "," + DirectCast(.Items(OTH).FindControl("hdnitOuCode"), HtmlInputHidden).Value
                End With
            Next
            hdnOthId.Value = valueOTh

        Else
            'empty table
            rptDepartments.DataSource = New DataTable()
            rptDepartments.DataBind()
            rptNs.DataSource = New DataTable()
            rptNs.DataBind()
            rptTheat.DataSource = New DataTable()
            rptTheat.DataBind()
            rptOtherout.DataSource = New DataTable()
            rptOtherout.DataBind()
        End If

    End Sub
    ''' <summary>
    ''' Fills ddlHospital from the multi-hospital list, fetched with an empty Criteria, and
    ''' preselects the session's hospital code.
    ''' </summary>
    Private Sub LoadHospital()
        Try
            Dim objMultiHospital As New MultiHospitalBLL()
            Dim dtHospitals As DataTable = objMultiHospital.RetrieveAsDt(New Criteria())
            ddlHospital.DataSource = dtHospitals
            ddlHospital.DataTextField = "MultiHospitalName"
            ddlHospital.DataValueField = "MH_Code"
            ddlHospital.DataBind()
            ' If the session value is Nothing, ToString throws. If the code is not among the bound
            ' items, setting SelectedValue throws. In both cases the catch only logs, and no
            ' message is shown.
            ddlHospital.SelectedValue = Session("HoCode").ToString()
        Catch ex As Exception
            ' Each log entry records the method name, the exception message and the raw request
            ' URL, followed by the exception object itself.
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Registers a script block on the response through ScriptManager, so it also works on partial
    ''' postbacks. Every call in this file passes only the script, so addScriptTag stays False and
    ''' the jQuery ready wrapper is never added.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)

        If (addScriptTag) Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If

        ' RegisterClientScriptBlock skips a second block with the same type and key. The key is
        ' therefore a yyyyMMddHHmmss timestamp joined to the random fraction from Rnd, which keeps
        ' two calls in the same second from colliding. The final True makes ScriptManager add the
        ' script tags.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)

    End Sub
    ''' <summary>
    ''' Handles the add and delete commands of the department repeater. No table is kept on the
    ''' server between requests, so each command first rebuilds the rows from the hidden inputs
    ''' inside the rendered items and then rebinds from that table.
    ''' </summary>
    Protected Sub rptDepartments_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptDepartments.ItemCommand
        'Dept
        Dim newDeptTable As New DataTable()
        newDeptTable.Columns.Add("DP_CODE")
        newDeptTable.Columns.Add("DP_NAME")
        newDeptTable.Columns.Add("Removed")
        newDeptTable.Columns.Add("Saved")
        ' ItemSlno comes from each item's hiditemslno input. It is the identifier that the edit
        ' branch and the Delete case use to find a specific row.
        newDeptTable.Columns.Add("ItemSlno")
        Dim row As DataRow
        Try
            Select Case e.CommandName
                Case "AddDepartment"

                    ' The entry controls (hdnDeptCode, txtDepartment and the row number used for
                    ' edits) are looked up from the first child of the repeater's first item,
                    ' Controls(0).Controls(0), rather than from a data item.
                    With Me.rptDepartments.Controls(0).Controls(0)
                        ' An empty hidden code means nothing was picked in the entry box. The
                        ' handler warns and exits before the table is touched, so the repeater
                        ' keeps its current rows.
                        If DirectCast(.FindControl("hdnDeptCode"), HtmlInputHidden).Value.Trim().Length = 0 Then
                            _genFun.RunScript(Me, "ShowError('Warning',' Please Select a Department ');", False)
                            DirectCast(.FindControl("txtDepartment"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                    End With

                    ' Copies every item, including those hidden as removed, so their Saved and
                    ' Removed flags survive the rebind below.
                    For i As Integer = 0 To rptDepartments.Items.Count - 1
                        With rptDepartments
                            row = newDeptTable.NewRow()
                            row("DP_CODE") = DirectCast(.Items(i).FindControl("hdnDpCode"), HtmlInputHidden).Value
                            row("DP_NAME") = DirectCast(.Items(i).FindControl("hidDpDesc"), HtmlInputHidden).Value
                            row("Removed") = DirectCast(.Items(i).FindControl("hidDPRemoved"), HtmlInputHidden).Value
                            row("Saved") = DirectCast(.Items(i).FindControl("hidDPSaved"), HtmlInputHidden).Value
                            row("ItemSlno") = DirectCast(.Items(i).FindControl("hiditemslno"), HtmlInputHidden).Value
                            newDeptTable.Rows.Add(row)
                        End With

                    Next
                    newDeptTable.AcceptChanges()
                    With Me.rptDepartments.Controls(0).Controls(0)
                        ' Chooses one of three cases. If hdnMode is "E" and the entry row's
                        ' ItemSlno matches an existing row, that row is edited in place and the
                        ' mode is cleared. Otherwise, if the picked code is not yet listed, a new
                        ' row starts with Saved=0 and Removed=0. Otherwise a duplicate warning is
                        ' shown. Rows hidden as removed still carry their codes, so they also
                        ' count as duplicates. Example: with D1 listed and no edit mode, picking
                        ' D2 adds a row, while picking D1 again warns.
                        If newDeptTable.Select("ItemSlno='" + DirectCast(.FindControl("hidDepfootritemslno"), HtmlInputHidden).Value + "'").Count() <> 0 And hdnMode.Value = "E" Then
                            hdnMode.Value = ""
                            row = newDeptTable.Select("ItemSlno='" + DirectCast(.FindControl("hidDepfootritemslno"), HtmlInputHidden).Value + "'").FirstOrDefault()
                        ElseIf newDeptTable.Select("DP_CODE='" + DirectCast(.FindControl("hdnDeptCode"), HtmlInputHidden).Value + "'").Count() = 0 Then
                            row = newDeptTable.NewRow()
                            row("Saved") = 0
                            row("Removed") = 0
                        Else
                            _genFun.RunScript(Me, "ShowError('Warning','Department Already Added');", False)
                            DirectCast(.FindControl("txtDepartment"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                        ' In the edit case this overwrites the code and name of the existing row;
                        ' for a new row it fills them in.
                        row("DP_CODE") = DirectCast(.FindControl("hdnDeptCode"), HtmlInputHidden).Value
                        row("DP_NAME") = DirectCast(.FindControl("txtDepartment"), HtmlInputText).Value

                        ' A new row is not yet in Rows, so this Select finds nothing and the row
                        ' is added. An edited row already holds the new code, so Select finds it
                        ' and it is not added a second time.
                        If newDeptTable.Select("DP_CODE='" + DirectCast(.FindControl("hdnDeptCode"), HtmlInputHidden).Value + "'").Count() = 0 Then
                            newDeptTable.Rows.Add(row)

                        End If
                    End With

                    newDeptTable.AcceptChanges()
                    Me.rptDepartments.DataSource = newDeptTable
                    rptDepartments.DataBind()

                    ' The code list is rebuilt from scratch from the rebound items, so it matches
                    ' the rows exactly after an add or an edit.
                    Dim value As String = "-1"
                    For i As Integer = 0 To rptDepartments.Items.Count - 1
                        With rptDepartments
                            value = value + "," + DirectCast(.Items(i).FindControl("hdnDpCode"), HtmlInputHidden).Value
                        End With
                    Next
                    hdnDeptId.Value = value
                ' CommandArgument is the clicked item's ItemSlno. An unsaved row is dropped from
                ' the table. A saved row is kept with Removed=1, so that btnSave_Click can report
                ' the removal. In both cases value receives the row's code, for removal from
                ' hdnDeptId.
                Case "Delete"

                    Dim value As String = ""
                    With rptDepartments
                        newDeptTable.Clear()
                        For RepeaterItm As Integer = 0 To rptDepartments.Items.Count - 1
                            ' Keeps every row except the clicked one, and also keeps the clicked
                            ' one when it is saved. Saved is compared as a number, so it must hold
                            ' a numeric string such as 0 or 1. Example: items 1 (D1, saved) and 2
                            ' (D2, unsaved). Deleting "2" drops D2. Deleting "1" keeps D1 with
                            ' Removed=1.
                            If e.CommandArgument <> DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value Or DirectCast(.Items(RepeaterItm).FindControl("hidDPSaved"), HtmlInputHidden).Value = 1 Then
                                row = newDeptTable.NewRow()
                                row("DP_CODE") = DirectCast(.Items(RepeaterItm).FindControl("hdnDpCode"), HtmlInputHidden).Value
                                row("DP_NAME") = DirectCast(.Items(RepeaterItm).FindControl("hidDpDesc"), HtmlInputHidden).Value
                                row("Saved") = DirectCast(.Items(RepeaterItm).FindControl("hidDPSaved"), HtmlInputHidden).Value
                                If e.CommandArgument = DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value And DirectCast(.Items(RepeaterItm).FindControl("hidDPSaved"), HtmlInputHidden).Value = 1 Then
                                    row("Removed") = 1
                                    value = DirectCast(.Items(RepeaterItm).FindControl("hdnDpCode"), HtmlInputHidden).Value
                                Else
                                    ' Rows other than the clicked one keep the Removed value they
                                    ' already had, so earlier removals are not undone.
                                    row("Removed") = DirectCast(.Items(RepeaterItm).FindControl("hidDPRemoved"), HtmlInputHidden).Value
                                End If
                                newDeptTable.Rows.Add(row)
                            ElseIf e.CommandArgument = DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value Then
                                value = DirectCast(.Items(RepeaterItm).FindControl("hdnDpCode"), HtmlInputHidden).Value
                            End If
                        Next
                    End With
                    newDeptTable.AcceptChanges()
                    Me.rptDepartments.DataSource = newDeptTable
                    rptDepartments.DataBind()
                    ' Replace removes ",code," from the list with a comma appended, so a longer code
                    ' that starts with this one stays whole. This relies on the comma-separated
                    ' format built when the list is loaded or added to.
                    If hdnDeptId.Value.Trim().Contains(value.Trim()) Then
                        hdnDeptId.Value = (hdnDeptId.Value + ",").Replace("," + value.Trim() + ",", ",")
                    End If
                    ' Strips the comma added before Replace. Example: "-1,D1,D2" becomes
                    ' "-1,D1,D2,". Removing ",D2," leaves "-1,D1,", and TrimEnd gives "-1,D1". A
                    ' saved row that was flagged removed therefore leaves the list even though it
                    ' stays in the repeater.
                    hdnDeptId.Value = hdnDeptId.Value.TrimEnd(",")
                    ' Unlike the other three handlers, this one sets focus only in the delete
                    ' case. The add case sets focus only on its warning paths.
                    With Me.rptDepartments.Controls(0).Controls(0)
                        DirectCast(.FindControl("txtDepartment"), HtmlInputText).Focus()
                    End With
            End Select
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Hides rows flagged Removed=1 while keeping them in Items, so later rebuilds and the save
    ''' still see them. The item-type test runs first, and AndAlso skips the lookup on non-data
    ''' items such as the header.
    ''' </summary>
    Protected Sub rptDepartments_ItemDataBound(sender As Object, e As RepeaterItemEventArgs) Handles rptDepartments.ItemDataBound
        If (e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem) AndAlso DirectCast(e.Item.FindControl("hidDPRemoved"), HtmlInputHidden).Value = 1 Then
            e.Item.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same add, edit and delete flow as the department handler, applied to nursing stations. Names
    ''' are read from each item's hdnNurName, and codes are kept in hdnNsId.
    ''' </summary>
    Protected Sub rptNs_ItemCommand(ByVal source As Object, ByVal e As RepeaterCommandEventArgs) Handles rptNs.ItemCommand
        'Ns
        Dim newNSTable As New DataTable()
        newNSTable.Columns.Add("NS_CODE")
        newNSTable.Columns.Add("NS_NAME")
        newNSTable.Columns.Add("Removed")
        newNSTable.Columns.Add("Saved")
        newNSTable.Columns.Add("ItemSlno")
        Dim row As DataRow
        Try
            Select Case e.CommandName

                Case "AddNs"

                    With Me.rptNs.Controls(0).Controls(0)
                        ' Warns and stops when no nursing station code has been picked in the
                        ' entry row.
                        If DirectCast(.FindControl("hdnNsCode"), HtmlInputHidden).Value.Trim().Length = 0 Then
                            _genFun.RunScript(Me, "ShowError('Warning',' Please Select a Nursing Station ');", False)
                            DirectCast(.FindControl("txtNs"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                    End With
                    For i As Integer = 0 To rptNs.Items.Count - 1
                        With rptNs
                            row = newNSTable.NewRow()
                            row("NS_CODE") = DirectCast(.Items(i).FindControl("hdnNSCode"), HtmlInputHidden).Value
                            row("NS_NAME") = DirectCast(.Items(i).FindControl("hdnNurName"), HtmlInputHidden).Value
                            row("Removed") = DirectCast(.Items(i).FindControl("hidNSRemoved"), HtmlInputHidden).Value
                            row("Saved") = DirectCast(.Items(i).FindControl("hidNSSaved"), HtmlInputHidden).Value
                            row("ItemSlno") = DirectCast(.Items(i).FindControl("hiditemslno"), HtmlInputHidden).Value
                            newNSTable.Rows.Add(row)
                        End With
                    Next
                    newNSTable.AcceptChanges()
                    With Me.rptNs.Controls(0).Controls(0)
                        ' Same three-way choice as for departments: edit the row whose ItemSlno
                        ' matches while hdnMode is "E", add an unlisted code as a new unsaved row,
                        ' or warn about a duplicate.
                        If newNSTable.Select("ItemSlno='" + DirectCast(.FindControl("hidNsfootritemslno"), HtmlInputHidden).Value + "'").Count() <> 0 And hdnMode.Value = "E" Then
                            hdnMode.Value = ""
                            row = newNSTable.Select("ItemSlno='" + DirectCast(.FindControl("hidNsfootritemslno"), HtmlInputHidden).Value + "'").FirstOrDefault()
                        ElseIf newNSTable.Select("NS_CODE='" + DirectCast(.FindControl("hdnNsCode"), HtmlInputHidden).Value + "'").Count() = 0 Then
                            row = newNSTable.NewRow()
                            row("Saved") = 0
                            row("Removed") = 0
                        Else
                            _genFun.RunScript(Me, "ShowError('Warning','Nursing Station Already Added');", False)
                            DirectCast(.FindControl("txtNs"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                        row("NS_CODE") = DirectCast(.FindControl("hdnNsCode"), HtmlInputHidden).Value
                        row("NS_NAME") = DirectCast(.FindControl("txtNs"), HtmlInputText).Value

                        ' A new row is added only when no row holds this code. An edited row
                        ' already does, so it is not added again.
                        If newNSTable.Select("NS_CODE='" + DirectCast(.FindControl("hdnNsCode"), HtmlInputHidden).Value + "'").Count() = 0 Then
                            newNSTable.Rows.Add(row)
                        End If
                    End With

                    'end
                    newNSTable.AcceptChanges()

                    Me.rptNs.DataSource = newNSTable
                    rptNs.DataBind()
                    Dim value As String = "-1"
                    For i As Integer = 0 To rptNs.Items.Count - 1
                        With rptNs
                            value = value + "," + DirectCast(.Items(i).FindControl("hdnNSCode"), HtmlInputHidden).Value
                        End With
                    Next
                    hdnNsId.Value = value

                ' Unsaved nursing stations are dropped. Saved ones stay with Removed=1 so that the
                ' save can send the removal.
                Case "DeleteNS"

                    Dim value As String = ""
                    With rptNs
                        newNSTable.Clear()
                        For RepeaterItm As Integer = 0 To rptNs.Items.Count - 1
                            ' Keeps every row except the clicked one unless that row is saved.
                            ' Saved must be numeric for the comparison to succeed.
                            If e.CommandArgument <> DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value Or DirectCast(.Items(RepeaterItm).FindControl("hidNSSaved"), HtmlInputHidden).Value = 1 Then
                                row = newNSTable.NewRow()
                                row("NS_CODE") = DirectCast(.Items(RepeaterItm).FindControl("hdnNSCode"), HtmlInputHidden).Value
                                row("NS_NAME") = DirectCast(.Items(RepeaterItm).FindControl("hdnNurName"), HtmlInputHidden).Value
                                row("Saved") = DirectCast(.Items(RepeaterItm).FindControl("hidNSSaved"), HtmlInputHidden).Value
                                If e.CommandArgument = DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value And DirectCast(.Items(RepeaterItm).FindControl("hidNSSaved"), HtmlInputHidden).Value = 1 Then
                                    row("Removed") = 1
                                    value = DirectCast(.Items(RepeaterItm).FindControl("hdnNSCode"), HtmlInputHidden).Value
                                Else
                                    row("Removed") = DirectCast(.Items(RepeaterItm).FindControl("hidNSRemoved"), HtmlInputHidden).Value
                                End If
                                newNSTable.Rows.Add(row)
                            ElseIf e.CommandArgument = DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value Then
                                value = DirectCast(.Items(RepeaterItm).FindControl("hdnNSCode"), HtmlInputHidden).Value
                            End If
                        Next
                    End With
                    newNSTable.AcceptChanges()
                    Me.rptNs.DataSource = newNSTable
                    rptNs.DataBind()
                    ' Removes ",code," from hdnNsId plus a comma, so this depends on the
                    ' comma-separated format.
                    If hdnNsId.Value.Trim().Contains(value.Trim()) Then
                        hdnNsId.Value = (hdnNsId.Value + ",").Replace("," + value.Trim() + ",", ",")
                    End If
                    ' Removes the trailing comma added for Replace, giving for example "-1,N1"
                    ' from "-1,N1,N2".
                    hdnNsId.Value = hdnNsId.Value.TrimEnd(",")


            End Select
            ' Runs after any command that gets through the Select Case, including command names it
            ' does not match. The early Exit Sub paths set focus themselves.
            With Me.rptNs.Controls(0).Controls(0)
                DirectCast(.FindControl("txtNs"), HtmlInputText).Focus()
            End With
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Hides nursing station rows whose Removed value is 1, only for data items.
    ''' </summary>
    Protected Sub rptNs_ItemDataBound(sender As Object, e As RepeaterItemEventArgs) Handles rptNs.ItemDataBound
        If (e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem) AndAlso DirectCast(e.Item.FindControl("hidNSRemoved"), HtmlInputHidden).Value = 1 Then
            e.Item.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same add, edit and delete flow for theatre outlets, keeping codes in hdnTheatId and names in
    ''' hdnthcdesc.
    ''' </summary>
    Protected Sub rptTheat_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptTheat.ItemCommand

        'th outlets
        Dim newThTable As New DataTable()
        newThTable.Columns.Add("TH_CODE")
        newThTable.Columns.Add("THC_DESC")
        newThTable.Columns.Add("Removed")
        newThTable.Columns.Add("Saved")
        newThTable.Columns.Add("ItemSlno")
        Dim row As DataRow

        Try
            Select Case e.CommandName

                Case "AddTheatre"

                    With Me.rptTheat.Controls(0).Controls(0)
                        ' An empty hdnthcode in the entry row means no theatre was picked; the
                        ' handler warns and exits.
                        If DirectCast(.FindControl("hdnthcode"), HtmlInputHidden).Value.Trim().Length = 0 Then
                            _genFun.RunScript(Me, "ShowError('Warning',' Please Select a Theatre Outlet ');", False)
                            DirectCast(.FindControl("txtthname"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                    End With
                    For i As Integer = 0 To rptTheat.Items.Count - 1
                        With rptTheat
                            row = newThTable.NewRow()
                            row("TH_CODE") = DirectCast(.Items(i).FindControl("hdnthcode"), HtmlInputHidden).Value
                            row("THC_DESC") = DirectCast(.Items(i).FindControl("hdnthcdesc"), HtmlInputHidden).Value
                            row("Removed") = DirectCast(.Items(i).FindControl("hidThRemoved"), HtmlInputHidden).Value
                            row("Saved") = DirectCast(.Items(i).FindControl("hidThSaved"), HtmlInputHidden).Value
                            row("ItemSlno") = DirectCast(.Items(i).FindControl("hiditemslno"), HtmlInputHidden).Value
                            newThTable.Rows.Add(row)
                        End With
                    Next
                    newThTable.AcceptChanges()
                    With Me.rptTheat.Controls(0).Controls(0)
                        ' Edits the matching row while hdnMode is "E", otherwise adds an unlisted
                        ' code as a new row with Saved=0 and Removed=0, otherwise warns that it is
                        ' a duplicate.
                        If newThTable.Select("ItemSlno='" + DirectCast(.FindControl("hidThfootritemslno"), HtmlInputHidden).Value + "'").Count() <> 0 And hdnMode.Value = "E" Then
                            hdnMode.Value = ""
                            row = newThTable.Select("ItemSlno='" + DirectCast(.FindControl("hidThfootritemslno"), HtmlInputHidden).Value + "'").FirstOrDefault()
                        ElseIf newThTable.Select("TH_CODE='" + DirectCast(.FindControl("hdnthcode"), HtmlInputHidden).Value + "'").Count() = 0 Then
                            row = newThTable.NewRow()
                            row("Saved") = 0
                            row("Removed") = 0
                        Else
                            _genFun.RunScript(Me, "ShowError('Warning','Theatre Already Added');", False)
                            DirectCast(.FindControl("txtthname"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                        row("TH_CODE") = DirectCast(.FindControl("hdnthcode"), HtmlInputHidden).Value
                        row("THC_DESC") = DirectCast(.FindControl("txtthname"), HtmlInputText).Value

                        ' Adds only a new row. In the edit case the row already holds this code,
                        ' so Select finds it and the add is skipped.
                        If newThTable.Select("TH_CODE='" + DirectCast(.FindControl("hdnthcode"), HtmlInputHidden).Value + "'").Count() = 0 Then
                            newThTable.Rows.Add(row)
                        End If
                    End With

                    'end
                    newThTable.AcceptChanges()

                    Me.rptTheat.DataSource = newThTable
                    rptTheat.DataBind()
                    Dim value As String = "-1"
                    For i As Integer = 0 To rptTheat.Items.Count - 1
                        With rptTheat
                            value = value + "," + DirectCast(.Items(i).FindControl("hdnthcode"), HtmlInputHidden).Value
                        End With
                    Next
                    hdnTheatId.Value = value

                ' A saved theatre row is kept with Removed=1; an unsaved one is dropped. Either
                ' way its code leaves hdnTheatId.
                Case "DeleteTheat"

                    Dim value As String = ""
                    With rptTheat
                        newThTable.Clear()
                        For RepeaterItm As Integer = 0 To rptTheat.Items.Count - 1
                            ' Keeps the row if it is not the clicked one or if it is saved. The
                            ' Saved value is compared numerically.
                            If e.CommandArgument <> DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value Or DirectCast(.Items(RepeaterItm).FindControl("hidThSaved"), HtmlInputHidden).Value = 1 Then
                                row = newThTable.NewRow()
                                row("TH_CODE") = DirectCast(.Items(RepeaterItm).FindControl("hdnthcode"), HtmlInputHidden).Value
                                row("THC_DESC") = DirectCast(.Items(RepeaterItm).FindControl("hdnthcdesc"), HtmlInputHidden).Value
                                row("Saved") = DirectCast(.Items(RepeaterItm).FindControl("hidThSaved"), HtmlInputHidden).Value
                                If e.CommandArgument = DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value And DirectCast(.Items(RepeaterItm).FindControl("hidThSaved"), HtmlInputHidden).Value = 1 Then
                                    row("Removed") = 1
                                    value = DirectCast(.Items(RepeaterItm).FindControl("hdnthcode"), HtmlInputHidden).Value
                                Else
                                    row("Removed") = DirectCast(.Items(RepeaterItm).FindControl("hidThRemoved"), HtmlInputHidden).Value
                                End If
                                newThTable.Rows.Add(row)
                            ElseIf e.CommandArgument = DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value Then
                                value = DirectCast(.Items(RepeaterItm).FindControl("hdnthcode"), HtmlInputHidden).Value
                            End If
                        Next
                    End With
                    newThTable.AcceptChanges()
                    Me.rptTheat.DataSource = newThTable
                    rptTheat.DataBind()
                    ' Removes ",code," from hdnTheatId plus a comma, which relies on the
                    ' comma-separated format.
                    If hdnTheatId.Value.Trim().Contains(value.Trim()) Then
                        hdnTheatId.Value = (hdnTheatId.Value + ",").Replace("," + value.Trim() + ",", ",")
                    End If
                    ' Removes the comma appended before Replace, leaving the "-1,code" form.
                    hdnTheatId.Value = hdnTheatId.Value.TrimEnd(",")


            End Select
            With Me.rptTheat.Controls(0).Controls(0)
                DirectCast(.FindControl("txtthname"), HtmlInputText).Focus()
            End With
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Hides theatre rows whose Removed value is 1, only for data items.
    ''' </summary>
    Protected Sub rptTheat_ItemDataBound(sender As Object, e As RepeaterItemEventArgs) Handles rptTheat.ItemDataBound
        If (e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem) AndAlso DirectCast(e.Item.FindControl("hidThRemoved"), HtmlInputHidden).Value = 1 Then
            e.Item.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Same flow for the other outlets. This handler also carries OUC_TYPE, so each row keeps
    ''' whether it came in as type 'O' or 'C'.
    ''' </summary>
    Protected Sub rptOtherout_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptOtherout.ItemCommand
        Dim newOtherTable As New DataTable()
        newOtherTable.Columns.Add("OU_CODE")
        newOtherTable.Columns.Add("OUC_DESC")
        newOtherTable.Columns.Add("OUC_TYPE")
        newOtherTable.Columns.Add("Removed")
        newOtherTable.Columns.Add("Saved")
        newOtherTable.Columns.Add("ItemSlno")

        Dim row As DataRow
        Try
            Select Case e.CommandName

                Case "AddOther"

                    With Me.rptOtherout.Controls(0).Controls(0)
                        ' Warns and stops when no outlet code has been picked in the entry row.
                        If DirectCast(.FindControl("hdnoucode"), HtmlInputHidden).Value.Trim().Length = 0 Then
                            _genFun.RunScript(Me, "ShowError('Warning',' Please Select a Other Outlet ');", False)
                            DirectCast(.FindControl("txtOtherOutlets"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                    End With
                    For i As Integer = 0 To rptOtherout.Items.Count - 1
                        With rptOtherout
                            row = newOtherTable.NewRow()
                            row("OU_CODE") = DirectCast(.Items(i).FindControl("hdnitOuCode"), HtmlInputHidden).Value
                            row("OUC_DESC") = DirectCast(.Items(i).FindControl("hdnOuDesc"), HtmlInputHidden).Value
                            row("OUC_TYPE") = DirectCast(.Items(i).FindControl("hdnOuType"), HtmlInputHidden).Value
                            row("Removed") = DirectCast(.Items(i).FindControl("hidOuRemoved"), HtmlInputHidden).Value
                            row("Saved") = DirectCast(.Items(i).FindControl("hidOuSaved"), HtmlInputHidden).Value
                            row("ItemSlno") = DirectCast(.Items(i).FindControl("hiditemslno"), HtmlInputHidden).Value
                            newOtherTable.Rows.Add(row)
                        End With
                    Next
                    newOtherTable.AcceptChanges()
                    With Me.rptOtherout.Controls(0).Controls(0)
                        ' Edits the row with the matching ItemSlno while hdnMode is "E", otherwise
                        ' adds an unlisted OU_CODE, otherwise warns that the outlet is already
                        ' added.
                        If newOtherTable.Select("ItemSlno='" + DirectCast(.FindControl("hidOufootritemslno"), HtmlInputHidden).Value + "'").Count() <> 0 And hdnMode.Value = "E" Then
                            hdnMode.Value = ""
                            row = newOtherTable.Select("ItemSlno='" + DirectCast(.FindControl("hidOufootritemslno"), HtmlInputHidden).Value + "'").FirstOrDefault()
                        ElseIf newOtherTable.Select("OU_CODE='" + DirectCast(.FindControl("hdnoucode"), HtmlInputHidden).Value + "'").Count() = 0 Then
                            row = newOtherTable.NewRow()
                            row("Saved") = 0
                            row("Removed") = 0
                        Else
                            _genFun.RunScript(Me, "ShowError('Warning','Outlet Already Added');", False)
                            DirectCast(.FindControl("txtOtherOutlets"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                        row("OU_CODE") = DirectCast(.FindControl("hdnoucode"), HtmlInputHidden).Value
                        ' The type comes from the entry row's hdnOuType. In the edit case it
                        ' replaces the row's previous type.
                        row("OUC_TYPE") = DirectCast(.FindControl("hdnOuType"), HtmlInputHidden).Value
                        row("OUC_DESC") = DirectCast(.FindControl("txtOtherOutlets"), HtmlInputText).Value

                        ' Adds the row only if its code is not yet present, which skips rows that
                        ' were edited in place.
                        If newOtherTable.Select("OU_CODE='" + DirectCast(.FindControl("hdnoucode"), HtmlInputHidden).Value + "'").Count() = 0 Then
                            newOtherTable.Rows.Add(row)
                        End If
                    End With

                    'end
                    newOtherTable.AcceptChanges()

                    Me.rptOtherout.DataSource = newOtherTable
                    rptOtherout.DataBind()
                    Dim value As String = "-1"
                    For i As Integer = 0 To rptOtherout.Items.Count - 1
                        With rptOtherout
                            value = value + "," + DirectCast(.Items(i).FindControl("hdnitOuCode"), HtmlInputHidden).Value
                        End With
                    Next
                    hdnOthId.Value = value

                ' Saved outlets stay with Removed=1 and unsaved ones are dropped. Their code is
                ' then taken out of hdnOthId.
                Case "DeleteOther"

                    Dim value As String = ""
                    With rptOtherout
                        newOtherTable.Clear()
                        For RepeaterItm As Integer = 0 To rptOtherout.Items.Count - 1
                            ' Keeps every row except the clicked one, unless the clicked row is
                            ' saved. The Saved value is compared numerically.
                            If e.CommandArgument <> DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value Or DirectCast(.Items(RepeaterItm).FindControl("hidOuSaved"), HtmlInputHidden).Value = 1 Then
                                row = newOtherTable.NewRow()
                                row("OU_CODE") = DirectCast(.Items(RepeaterItm).FindControl("hdnitOuCode"), HtmlInputHidden).Value
                                row("OUC_DESC") = DirectCast(.Items(RepeaterItm).FindControl("hdnOuDesc"), HtmlInputHidden).Value
                                row("OUC_TYPE") = DirectCast(.Items(RepeaterItm).FindControl("hdnOuType"), HtmlInputHidden).Value
                                row("Saved") = DirectCast(.Items(RepeaterItm).FindControl("hidOuSaved"), HtmlInputHidden).Value
                                If e.CommandArgument = DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value And DirectCast(.Items(RepeaterItm).FindControl("hidOuSaved"), HtmlInputHidden).Value = 1 Then
                                    row("Removed") = 1
                                    value = DirectCast(.Items(RepeaterItm).FindControl("hdnitOuCode"), HtmlInputHidden).Value
                                Else
                                    row("Removed") = DirectCast(.Items(RepeaterItm).FindControl("hidOuRemoved"), HtmlInputHidden).Value
                                End If
                                newOtherTable.Rows.Add(row)
                            ElseIf e.CommandArgument = DirectCast(.Items(RepeaterItm).FindControl("hiditemslno"), HtmlInputHidden).Value Then
                                value = DirectCast(.Items(RepeaterItm).FindControl("hdnitOuCode"), HtmlInputHidden).Value
                            End If
                        Next
                    End With
                    newOtherTable.AcceptChanges()
                    Me.rptOtherout.DataSource = newOtherTable
                    rptOtherout.DataBind()
                    ' Removes ",code," from hdnOthId plus a comma, which relies on the
                    ' comma-separated format.
                    If hdnOthId.Value.Trim().Contains(value.Trim()) Then
                        hdnOthId.Value = (hdnOthId.Value + ",").Replace("," + value.Trim() + ",", ",")
                    End If
                    ' Strips the comma appended for Replace, so the list ends without a separator.
                    hdnOthId.Value = hdnOthId.Value.TrimEnd(",")


            End Select
            With Me.rptOtherout.Controls(0).Controls(0)
                DirectCast(.FindControl("txtOtherOutlets"), HtmlInputText).Focus()
            End With
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Collects every item of the four repeaters, hidden removed rows included, into one DTO per
    ''' row and sends all four lists to SaveOutletMapping in a single call with the chosen outlet
    ''' and hospital codes. The result decides which message appears. The grids are reloaded only
    ''' after a successful save.
    ''' </summary>
    Protected Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Try
            Dim objLaundryOutletMapping As New LaundryOutletMappingDTO()
            Dim objRepDTO As LaundryOutletMappingDTO
            Dim listDEPTDTO As New List(Of LaundryOutletMappingDTO)()
            Dim listNSDTO As New List(Of LaundryOutletMappingDTO)()
            Dim listTheatDTO As New List(Of LaundryOutletMappingDTO)()
            Dim listOtherDTO As New List(Of LaundryOutletMappingDTO)()
            ' The outer DTO holds the four row lists plus the hospital code; each row DTO also
            ' carries that code.
            With objLaundryOutletMapping
                'dept
                For i As Integer = 0 To rptDepartments.Items.Count - 1
                    objRepDTO = New LaundryOutletMappingDTO()
                    With rptDepartments
                        ' Department rows fill DpCode. The other three groups fill OuCode instead.
                        objRepDTO.DpCode = DirectCast(.Items(i).FindControl("hdnDpCode"), HtmlInputHidden).Value
                        objRepDTO.Type = "D"
                        ' Turns the hidden value into a strict flag: "1" gives 1, and any other
                        ' numeric text such as "0" gives 0.
                        objRepDTO.Saved = If(DirectCast(.Items(i).FindControl("hidDPSaved"), HtmlInputHidden).Value = 1, 1, 0)
                        objRepDTO.Removed = If(DirectCast(.Items(i).FindControl("hidDPRemoved"), HtmlInputHidden).Value = 1, 1, 0)
                        objRepDTO.MultiHospitalCode = ddlHospital.SelectedValue
                    End With
                    listDEPTDTO.Add(objRepDTO)
                Next
                .LstDeptDto = listDEPTDTO
                'NS
                For i As Integer = 0 To rptNs.Items.Count - 1
                    objRepDTO = New LaundryOutletMappingDTO()
                    With rptNs
                        objRepDTO.OuCode = DirectCast(.Items(i).FindControl("hdnNSCode"), HtmlInputHidden).Value
                        objRepDTO.Type = "N"
                        objRepDTO.Saved = If(DirectCast(.Items(i).FindControl("hidNSSaved"), HtmlInputHidden).Value = 1, 1, 0)
                        objRepDTO.Removed = If(DirectCast(.Items(i).FindControl("hidNSRemoved"), HtmlInputHidden).Value = 1, 1, 0)
                        objRepDTO.MultiHospitalCode = ddlHospital.SelectedValue
                    End With
                    listNSDTO.Add(objRepDTO)
                Next
                .LstNsDto = listNSDTO
                'THEat
                For i As Integer = 0 To rptTheat.Items.Count - 1
                    objRepDTO = New LaundryOutletMappingDTO()
                    With rptTheat
                        objRepDTO.OuCode = DirectCast(.Items(i).FindControl("hdnthcode"), HtmlInputHidden).Value
                        objRepDTO.Type = "T"
                        objRepDTO.Saved = If(DirectCast(.Items(i).FindControl("hidThSaved"), HtmlInputHidden).Value = 1, 1, 0)
                        objRepDTO.Removed = If(DirectCast(.Items(i).FindControl("hidThRemoved"), HtmlInputHidden).Value = 1, 1, 0)
                        objRepDTO.MultiHospitalCode = ddlHospital.SelectedValue
                    End With
                    listTheatDTO.Add(objRepDTO)
                Next
                .LstTheatDto = listTheatDTO

                For i As Integer = 0 To rptOtherout.Items.Count - 1
                    objRepDTO = New LaundryOutletMappingDTO()
                    With rptOtherout
                        objRepDTO.OuCode = DirectCast(.Items(i).FindControl("hdnitOuCode"), HtmlInputHidden).Value
                        ' Other outlet rows send their own stored type, 'O' or 'C', where the
                        ' other groups use a fixed letter.
                        objRepDTO.Type = DirectCast(.Items(i).FindControl("hdnOuType"), HtmlInputHidden).Value
                        objRepDTO.Saved = If(DirectCast(.Items(i).FindControl("hidOuSaved"), HtmlInputHidden).Value = 1, 1, 0)
                        objRepDTO.Removed = If(DirectCast(.Items(i).FindControl("hidOuRemoved"), HtmlInputHidden).Value = 1, 1, 0)
                        objRepDTO.MultiHospitalCode = ddlHospital.SelectedValue
                    End With
                    listOtherDTO.Add(objRepDTO)
                Next
                .LstOtherDto = listOtherDTO
                .MultiHospitalCode = ddlHospital.SelectedValue
            End With

            Dim saveResult As Object
            Dim strLLOutCode As String = ""
            Dim strHoscode As String = ddlHospital.SelectedValue
            ' Index 0 is the "--Select--" placeholder inserted by LoadLLoutlets. In that case an
            ' empty outlet code is sent.
            If Not (ddlLLOutlet.SelectedIndex = 0) Then
                strLLOutCode = ddlLLOutlet.SelectedValue
            End If
            saveResult = New LaundryBLL().SaveOutletMapping(objLaundryOutletMapping, strLLOutCode, strHoscode)
            ' A Boolean result is success or failure. Any other value is treated as an error
            ' message from the business layer.
            If TypeOf saveResult Is Boolean Then
                If saveResult Then

                    _genFun.RunScript(Me, "ShowError('Info','Data Saved Successfully')", False)
                    ' The save button is re-enabled in every outcome, the catch below included.
                    RunScript("$('#btnSave').removeAttr('disabled');")
                    ' Reloads all four grids from the store so that rows and flags match what was
                    ' saved.
                    LoadGrids()
                Else
                    _genFun.RunScript(Me, "ShowError('Error','Error on Saving')", False)
                    RunScript("$('#btnSave').removeAttr('disabled');")

                End If
            Else
                ' JavaScriptStringEncode escapes quotes and line breaks, so the message can sit
                ' safely inside the single-quoted ShowError argument.
                _genFun.RunScript(Me, "ShowError('Error','" & HttpUtility.JavaScriptStringEncode(Convert.ToString(saveResult)) & "')", False)
                RunScript("$('#btnSave').removeAttr('disabled');")
            End If
        Catch ex As Exception
            _genFun.RunScript(Me, "ShowError('Error','Error on Saving')", False)
            ' Any exception during collection or save shows a generic error, re-enables the button
            ' and is logged.
            RunScript("$('#btnSave').removeAttr('disabled');")
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Hides other outlet rows whose Removed value is 1, only for data items.
    ''' </summary>
    Protected Sub rptOtherout_ItemDataBound(sender As Object, e As RepeaterItemEventArgs) Handles rptOtherout.ItemDataBound
        If (e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem) AndAlso DirectCast(e.Item.FindControl("hidOuRemoved"), HtmlInputHidden).Value = 1 Then
            e.Item.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Fills ddlLLOutlet with the outlets Getoutlets returns for type "U" and the session's
    ''' hospital. It then adds a "--Select--" item with value "0" at the top and preselects the
    ''' default outlet, if one is returned.
    ''' </summary>
    Sub LoadLLoutlets()
        Try
            Dim dt As DataTable
            Dim objSelectItem As New ListItem()
            objSelectItem.Value = "0"
            objSelectItem.Text = "--Select--"
            dt = New TheaterBLL().Getoutlets("U", Trim(Session("HoCode")))

            If dt.Rows.Count > 0 Then
                ddlLLOutlet.DataSource = dt
                ddlLLOutlet.DataTextField = "OUC_DESC"
                ddlLLOutlet.DataValueField = "OU_CODE"
            Else
                ' With no rows the list binds empty, but the placeholder is still inserted, so the
                ' list always has at least one item.
                ddlLLOutlet.DataSource = Nothing
            End If

            ddlLLOutlet.DataBind()
            ' Inserted after DataBind so the placeholder sits at index 0, which btnSave_Click
            ' treats as no selection.
            ddlLLOutlet.Items.Insert(0, objSelectItem)
            Dim DefaultLLoutlet As Object = New LaundryBLL().GetDefaultLLoutlet(Trim(Session("HoCode")))
            ' If the default code is not among the items, FindByValue returns Nothing and selecting
            ' it throws. The catch then shows the warning and logs the error.
            If Not (IsNothing(DefaultLLoutlet)) Then

                ddlLLOutlet.Items.FindByValue(Trim(DefaultLLoutlet.ToString())).Selected = True
            End If

        Catch ex As Exception
            ' Any failure here shows a warning to the user and is logged. A load that ran before
            ' the failure keeps its items.
            _genFun.RunScript(Me, "ShowError('Warning','Unable to load laundry outlets');", False)
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub

End Class
