' Manages the group and company lists of the address book form. Opening a tab rebuilds its list
' box from an XML file, and selecting an entry filters the contact table abds into a FlexGrid. The
' add, rename and drop buttons change the list box, the list dataset (groupsds or companyds) and
' the matching contact fields together, and each list change is written straight back to its file
' under appPath. A contact's groups field holds several names joined by '|', while its company
' field holds one name, so group edits parse separators and company edits compare whole values.
' The selection handlers store curGName and curCName, which the member-edit and export buttons
' read later, so those buttons act on the entry selected last.
Imports System.IO
Imports c1.win.c1flexgrid

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the list on the tab that just became active. Each branch reads the schema before
    ''' the data, so the table and its columns exist even when the data file is missing; in that
    ''' case the list stays empty and the count reads 0.
    ''' </summary>
    Private Sub tabAddType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabAddType.SelectedIndexChanged
        Dim cntrl As String = ""
        Dim numgroup As Integer = 0
        Dim numcompany As Integer = 0
        If tabAddType.SelectedTab IsNot Nothing Then
            cntrl = tabAddType.SelectedTab.Name
        End If
        Select Case cntrl
            Case "tpgGroup"
                numgroup = 0
                lbGroupList.Items.Clear()
                Try
                    Dim grcnt As Integer
                    groupsds.Clear()
                    groupsds.ReadXmlSchema(appPath & "\" & gpsSchemaFile)
                    Dim gfile As New System.IO.FileInfo(appPath & "\" & gpsFile)
                    If gfile.Exists Then groupsds.ReadXml(appPath & "\" & gpsFile)
                    If groupsds.Tables.Count > 0 Then
                        grcnt = 0
                        If groupsds.Tables(0).Rows.Count > 0 Then
                            ' A VB For loop leaves its counter one past the last index, so after
                            ' three rows grcnt is 3, which is why it serves as the row count for
                            ' both numgroup and the label.
                            For grcnt = 0 To groupsds.Tables(0).Rows.Count - 1
                                lbGroupList.Items.Add(groupsds.Tables(0).Rows(grcnt).Item("gname"))
                            Next
                            numgroup = grcnt
                        Else
                            ' With no groups saved, the contact grid is only reformatted, and no
                            ' entry is selected below.
                            SetGroupUserGrid()
                        End If
                        If grcnt = 1 Then
                            lblGroupCount.Text = CStr(grcnt) & " Group"
                        Else
                            lblGroupCount.Text = CStr(grcnt) & " Groups"
                        End If

                    End If
                Catch ex As Exception
                    ' A read or schema failure is reported and the handler stops, so no entry is
                    ' selected and the contact grid is not refreshed.
                    MsgBox(ex.Message, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Startup Error")
                    Exit Sub
                End Try
                If numgroup > 0 Then
                    ' Setting the index raises lbGroupList_SelectedIndexChanged, which fills the
                    ' contact grid for the first group.
                    lbGroupList.SelectedIndex = 0
                End If
            Case "tpgCompany"
                numcompany = 0
                lbCompany.Items.Clear()
                Try
                    Dim grcnt As Integer
                    companyds.Clear()
                    companyds.ReadXmlSchema(appPath & "\" & compSchemaFile)
                    Dim gfile As New System.IO.FileInfo(appPath & "\" & compsFile)
                    If gfile.Exists Then companyds.ReadXml(appPath & "\" & compsFile)
                    If companyds.Tables.Count > 0 Then
                        grcnt = 0
                        If companyds.Tables(0).Rows.Count > 0 Then
                            For grcnt = 0 To companyds.Tables(0).Rows.Count - 1
                                lbCompany.Items.Add(companyds.Tables(0).Rows(grcnt).Item("cname"))
                            Next
                            numcompany = grcnt
                        Else
                            SetCompanyUserGrid()
                        End If
                        If grcnt = 1 Then
                            lblCompanyCount.Text = CStr(grcnt) & " Company Name"
                        Else
                            lblCompanyCount.Text = CStr(grcnt) & " Company Names"
                        End If

                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Startup Error")
                    Exit Sub
                End Try
                ' As with groups, selecting the first company fires lbCompany_SelectedIndexChanged
                ' to load its contacts.
                If numcompany > 0 Then
                    lbCompany.SelectedIndex = 0
                End If
            ' Any other tab resets the main contact grid and reloads both drop-down lists, then
            ' clears the search box and both filter combos.
            Case Else
                SetupUserGrid()
                refreshCompanyList()
                refreshGroupList()
                tbFind.Text = ""
                cbGroups.Text = ""
                cbCompany.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Shows the contacts that belong to the selected group and stores the name in curGName for the
    ''' edit and export buttons.
    ''' </summary>
    Private Sub lbGroupList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbGroupList.SelectedIndexChanged
        Dim curGroup As String = lbGroupList.SelectedItem
        If IsDBNull(curGroup) Then Exit Sub
        ' No selection binds the grid to a view filtered on a fixed literal. The grid keeps the
        ' contact columns but shows only rows whose groups field equals that literal, and the
        ' count label is blanked.
        If curGroup = Nothing Then
            Dim dvfg As New DataView(abds.Tables(0))
            dvfg.RowFilter = "groups = '1234567890qwerty'"
            fgGroupUsers.DataSource = dvfg
            lblGroupContactCount.Text = ""
            SetGroupUserGrid()
            Exit Sub
        End If
        ' Group names are saved without apostrophes because the add and rename handlers strip
        ' them, so removing them here matches the stored form and keeps the quote out of the
        ' filter string below.
        If curGroup.IndexOf("'") > -1 Then
            curGroup = curGroup.Replace("'", "")
        End If
        curGName = curGroup

        ' Works on a copy of abds because rows that fail the exact-name test are deleted from the
        ' view; deleting them from abds itself would remove real contacts.
        Dim ds As DataSet = abds.Copy
        Dim cntGU As Integer = 0

        Dim dvg As New DataView(ds.Tables(0))
        dvg.Sort = userSortItem
        ' The LIKE test is only a coarse pre-filter: a search for Ops also matches a groups value
        ' of BigOps|West.
        dvg.RowFilter = "groups like '%" & curGroup & "%'"

        For Each drw As DataRowView In dvg
            Dim myStr As String = drw("groups")
            Dim Chars() As String = Nothing
            Dim proceed As Boolean = False
            ' Splitting on '|' and comparing whole names keeps only true members. With Ops
            ' selected, Sales|Ops stays, while BigOps|West is deleted from the copy and so drops
            ' out of the view.
            Chars = myStr.Split(New Char() {"|"c})
            For i As Integer = 0 To Chars.Length - 1
                If Chars(i) = curGroup Then proceed = True
            Next
            If Not proceed Then
                drw.Delete()
            End If
        Next

        fgGroupUsers.DataSource = dvg
        ' Row 0 of the FlexGrid is its header row, so the contact count is one less than
        ' Rows.Count.
        cntGU = fgGroupUsers.Rows.Count - 1
        If cntGU = 1 Then
            lblGroupContactCount.Text = CStr(cntGU) & " Contact" & " in " & curGroup
        Else
            lblGroupContactCount.Text = CStr(cntGU) & " Contacts" & " in " & curGroup
        End If
        SetGroupUserGrid()

    End Sub

    ''' <summary>
    ''' Does the same for companies and stores curCName. A company field holds a single name, so an
    ''' equality filter is enough; no copy or split check is needed, and the view is bound to the
    ''' live table.
    ''' </summary>
    Private Sub lbCompany_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbCompany.SelectedIndexChanged
        Dim curCompany As String = lbCompany.SelectedItem
        If IsDBNull(curCompany) Then Exit Sub
        If curCompany = Nothing Then
            Dim dvfg As New DataView(abds.Tables(0))
            dvfg.RowFilter = "company = '1234567890qwerty'"
            fgCompanies.DataSource = dvfg
            lblCompanyContactCount.Text = ""
            SetCompanyUserGrid()
            Exit Sub
        End If
        curCName = curCompany
        Dim cntCN As Integer = 0

        Dim dv As New DataView(abds.Tables(0))
        dv.Sort = userSortItem
        ' Doubling each apostrophe escapes it inside the filter literal, so a company such as
        ' O'Neil matches as stored. Company names keep their apostrophes, unlike group names.
        dv.RowFilter = "company = '" & curCompany.Replace("'", "''") & "'"
        fgCompanies.DataSource = dv
        cntCN = fgCompanies.Rows.Count - 1
        If cntCN = 1 Then
            lblCompanyContactCount.Text = CStr(cntCN) & " Contact" & " in " & curCompany
        Else
            lblCompanyContactCount.Text = CStr(cntCN) & " Contacts" & " in " & curCompany
        End If
        SetCompanyUserGrid()
    End Sub

    ''' <summary>
    ''' Opens the member editor for curGName. Setting the index to -1 and back makes
    ''' SelectedIndexChanged fire even though the same group stays selected, which reloads its
    ''' contacts and count.
    ''' </summary>
    Private Sub cmdEditGroup_Click(sender As Object, e As EventArgs) Handles cmdEditGroup.Click
        Dim curGrpNum As Integer = lbGroupList.SelectedIndex
        Dim dialog = New frmGrpUsers With {
            .getGName = curGName
        }
        dialog.ShowDialog()
        lbGroupList.SelectedIndex = -1
        lbGroupList.SelectedIndex = curGrpNum
    End Sub

    ''' <summary>
    ''' Adds a group after the dialog confirms input. Apostrophes and '|' are removed because '|'
    ''' separates names in a contact's groups field and apostrophes would upset the row filters; for
    ''' example, A|B's becomes ABs.
    ''' </summary>
    Private Sub cmdAddGroup_Click(sender As Object, e As EventArgs) Handles cmdAddGroup.Click
        Dim newName As String = ""
        Dim dialog = New frmNewEdit
        dialog.chkMsg = "Please enter your new group name:"
        dialog.chkTitle = "New Group Name:"
        dialog.chkInput = ""
        dialog.ShowDialog()
        If dialog.isValid Then
            newName = checkName(dialog.chkInput)
            If newName.IndexOf("'") > -1 Then newName = newName.Replace("'", "")
            If newName.IndexOf("|") > -1 Then newName = newName.Replace("|", "")
            ' Duplicates are found case-insensitively against the list box, so Sales is rejected
            ' when SALES exists, and the message shows the existing spelling.
            For iCtr As Integer = 0 To lbGroupList.Items.Count - 1
                If LCase(lbGroupList.Items(iCtr)) = LCase(newName) Then
                    MsgBox("You already have a group named: " & lbGroupList.Items(iCtr), MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
                    Exit Sub
                End If
            Next
            ' A name that is empty after cleaning is ignored without a message.
            If Not newName.Length = 0 Then
                lbGroupList.Items.Add(newName)
                Dim mydr As DataRow = groupsds.Tables(0).NewRow
                mydr("gname") = newName
                groupsds.Tables(0).Rows.Add(mydr)
                ' The new row is committed, and the whole dataset is rewritten to the groups file
                ' in one call.
                groupsds.AcceptChanges()
                groupsds.WriteXml(appPath & "\" & gpsFile)

                Dim temp As Integer = lbGroupList.Items.Count
                If temp = 1 Then
                    lblGroupCount.Text = CStr(temp) & " Group"
                Else
                    lblGroupCount.Text = CStr(temp) & " Groups"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames the selected group in the list box, in groupsds and in every contact's groups field,
    ''' applying the same character cleaning as adding a group. The duplicate test here compares
    ''' names exactly.
    ''' </summary>
    Private Sub cmdEditGName_Click(sender As Object, e As EventArgs) Handles cmdEditGName.Click
        Dim curGroup As String = lbGroupList.SelectedItem
        If curGroup <> Nothing Then
            Dim newGroup As String = ""
            Dim dialog = New frmNewEdit
            dialog.chkMsg = "Please enter your new group name:"
            dialog.chkTitle = "Change Group Name:"
            dialog.chkInput = curGroup
            dialog.ShowDialog()
            If dialog.isValid Then
                newGroup = checkName(dialog.chkInput)
                If newGroup.IndexOf("'") > -1 Then newGroup = newGroup.Replace("'", "")
                If newGroup.IndexOf("|") > -1 Then newGroup = newGroup.Replace("|", "")
                ' If cleaning leaves the name identical to the current one, nothing is changed or
                ' saved.
                If newGroup <> curGroup Then
                    For iCtr As Integer = 0 To lbGroupList.Items.Count - 1
                        If lbGroupList.Items(iCtr) = newGroup Then
                            MsgBox("You already have a group named: " & newGroup, MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
                            Exit Sub
                        End If
                    Next
                    If Not newGroup.Length = 0 Then
                        lbGroupList.Items.Remove(curGroup)
                        lbGroupList.Items.Add(newGroup)
                        ' The groups file is rewritten on each pass over the rows, so it holds the
                        ' rename once the loop ends.
                        For iCtr As Integer = 0 To groupsds.Tables(0).Rows.Count - 1
                            If groupsds.Tables(0).Rows(iCtr).Item("gname") = curGroup Then
                                groupsds.Tables(0).Rows(iCtr).Item("gname") = newGroup
                                groupsds.AcceptChanges()
                            End If
                            groupsds.WriteXml(appPath & "\" & gpsFile)
                        Next
                        Dim needSave As Boolean = False
                        ' Each contact's field changes only where the old name appears as a whole
                        ' entry. At most one position is rewritten per contact because the
                        ' branches below are exclusive.
                        For iCtr As Integer = 0 To abds.Tables(0).Rows.Count - 1
                            Dim curvalue As String = ""
                            If Not IsDBNull(abds.Tables(0).Rows(iCtr).Item("groups")) Then
                                curvalue = abds.Tables(0).Rows(iCtr).Item("groups")
                            End If

                            ' A field without '|' holds a single group and is replaced only on an
                            ' exact match.
                            If curvalue.IndexOf("|") = -1 Then
                                If curvalue = curGroup Then
                                    abds.Tables(0).Rows(iCtr).Item("groups") = newGroup
                                    needSave = True
                                End If
                            Else
                                ' With Ops renamed to East: Ops|West becomes East|West by swapping
                                ' the leading name, Sales|Ops keeps its text up to the final name
                                ' and appends East, and Sales|Ops|West has its delimited middle
                                ' entry replaced.
                                If curvalue.StartsWith(curGroup & "|") Then
                                    curvalue = newGroup & curvalue.Substring(curGroup.Length)
                                    abds.Tables(0).Rows(iCtr).Item("groups") = curvalue
                                    needSave = True
                                ElseIf curvalue.EndsWith("|" & curGroup) Then
                                    curvalue = curvalue.Substring(0, curvalue.Length - curGroup.Length) & newGroup
                                    abds.Tables(0).Rows(iCtr).Item("groups") = curvalue
                                    needSave = True
                                ElseIf curvalue.IndexOf("|" & curGroup & "|") > -1 Then
                                    curvalue = curvalue.Replace("|" & curGroup & "|", "|" & newGroup & "|")
                                    abds.Tables(0).Rows(iCtr).Item("groups") = curvalue
                                    needSave = True
                                End If
                            End If
                        Next
                        ' abFile is rewritten only if at least one contact changed.
                        If needSave Then
                            abds.AcceptChanges()
                            abds.WriteXml(appPath & "\" & abFile)
                        End If

                        ' Selecting the new name reloads its contacts through
                        ' lbGroupList_SelectedIndexChanged.
                        lbGroupList.SelectedItem = newGroup
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected group from groupsds, the list box and every contact after the user
    ''' confirms with OK; Cancel leaves everything as it was.
    ''' </summary>
    Private Sub cmdDropGroup_Click(sender As Object, e As EventArgs) Handles cmdDropGroup.Click
        Dim curGroup As String = lbGroupList.SelectedItem
        Dim numGroup As Integer = 0
        Dim msg As String = "The " + curGroup + " group will be removed from any assigned contacts."

        Dim response As DialogResult
        response = MessageBox.Show(msg, "Remove Group Name", MessageBoxButtons.OKCancel,
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If response = DialogResult.Cancel Then
            Exit Sub
        Else
            ' Rows are walked from the end, so a row that is deleted and removed at once by
            ' AcceptChanges never shifts a row not yet visited.
            numGroup = groupsds.Tables(0).Rows.Count - 1
            While numGroup >= 0
                If groupsds.Tables(0).Rows(numGroup).Item("gname") = curGroup Then
                    groupsds.Tables(0).Rows(numGroup).Delete()
                    groupsds.AcceptChanges()
                End If
                groupsds.WriteXml(appPath & "\" & gpsFile)
                numGroup -= 1
            End While
            lbGroupList.Items.Remove(curGroup)
            Dim needSave As Boolean = False
            For iCtr As Integer = 0 To abds.Tables(0).Rows.Count - 1
                Dim curvalue As String = ""
                If Not IsDBNull(abds.Tables(0).Rows(iCtr).Item("groups")) Then
                    curvalue = abds.Tables(0).Rows(iCtr).Item("groups")
                End If
                ' Removal mirrors the rename. A lone match becomes an empty string, and inside a
                ' list the name is cut out together with one separator.
                If curvalue.IndexOf("|") = -1 Then
                    If curvalue = curGroup Then
                        abds.Tables(0).Rows(iCtr).Item("groups") = ""
                        needSave = True
                    End If
                Else
                    ' Dropping Ops: Ops|West leaves West by skipping the name and its '|',
                    ' Sales|Ops leaves Sales by trimming the name and the '|' before it, and
                    ' Sales|Ops|West collapses the delimited entry to a single '|' to give
                    ' Sales|West.
                    If curvalue.StartsWith(curGroup & "|") Then
                        curvalue = curvalue.Substring(curGroup.Length + 1)
                        abds.Tables(0).Rows(iCtr).Item("groups") = curvalue
                        needSave = True
                    ElseIf curvalue.EndsWith("|" & curGroup) Then
                        curvalue = curvalue.Substring(0, curvalue.Length - curGroup.Length - 1)
                        abds.Tables(0).Rows(iCtr).Item("groups") = curvalue
                        needSave = True
                    ElseIf curvalue.IndexOf("|" & curGroup & "|") > -1 Then
                        curvalue = curvalue.Replace("|" & curGroup & "|", "|")
                        abds.Tables(0).Rows(iCtr).Item("groups") = curvalue
                        needSave = True
                    End If
                End If
            Next
            If needSave Then
                abds.AcceptChanges()
                abds.WriteXml(appPath & "\" & abFile)
            End If

            ' Selecting the first remaining group refreshes the contact grid for it.
            If lbGroupList.Items.Count > 0 Then
                lbGroupList.SelectedIndex = 0
            End If
            numGroup = lbGroupList.Items.Count
            If numGroup = 1 Then
                lblGroupCount.Text = CStr(numGroup) & " Group"
            Else
                lblGroupCount.Text = CStr(numGroup) & " Groups"
            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds a company. No characters are stripped, because a company field holds one name and the
    ''' filter escapes apostrophes. An empty name is ignored before the duplicate check, which is
    ''' case-insensitive.
    ''' </summary>
    Private Sub cmdAddCompany_Click(sender As Object, e As EventArgs) Handles cmdAddCompany.Click
        Dim newName As String = ""
        Dim dialog = New frmNewEdit
        dialog.chkMsg = "Please enter your new company name:"
        dialog.chkTitle = "New Company Name:"
        dialog.chkInput = ""
        dialog.ShowDialog()
        If dialog.isValid Then
            newName = checkName(dialog.chkInput)
            If Not newName.Length = 0 Then
                For iCtr As Integer = 0 To lbCompany.Items.Count - 1
                    If LCase(lbCompany.Items(iCtr)) = LCase(newName) Then
                        MsgBox("You already have a company named: " & lbCompany.Items(iCtr), MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
                        Exit Sub
                    End If
                Next
                lbCompany.Items.Add(newName)
                Dim temp As Integer = lbCompany.Items.Count
                If temp = 1 Then
                    lblCompanyCount.Text = CStr(temp) & " Company Name"
                Else
                    lblCompanyCount.Text = CStr(temp) & " Company Names"
                End If
                ' The new row is committed, and the companies file is rewritten in one call.
                Dim mydr As DataRow = companyds.Tables(0).NewRow
                mydr("cname") = newName
                companyds.Tables(0).Rows.Add(mydr)
                companyds.AcceptChanges()
                companyds.WriteXml(appPath & "\" & compsFile)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames the selected company in the list box, in companyds and in each contact whose company
    ''' field equals the old name exactly. The duplicate check compares names exactly, and abFile is
    ''' written only if a contact changed.
    ''' </summary>
    Private Sub cmdEditCName_Click(sender As Object, e As EventArgs) Handles cmdEditCName.Click
        Dim curCompany As String = lbCompany.SelectedItem
        If curCompany <> Nothing Then
            Dim newCompany As String = ""
            Dim dialog = New frmNewEdit
            dialog.chkMsg = "Please enter your new company name:"
            dialog.chkTitle = "Change Company Name:"
            dialog.chkInput = curCompany
            dialog.ShowDialog()
            If dialog.isValid Then
                newCompany = checkName(dialog.chkInput)
                If newCompany <> curCompany Then
                    If Not newCompany.Length = 0 Then
                        For iCtr As Integer = 0 To lbCompany.Items.Count - 1
                            If lbCompany.Items(iCtr) = newCompany Then
                                MsgBox("You already have a company named: " & newCompany, MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
                                Exit Sub
                            End If
                        Next
                        lbCompany.Items.Remove(curCompany)
                        lbCompany.Items.Add(newCompany)
                        ' As with groups, the companies file is rewritten on each pass over the
                        ' rows.
                        For iCtr As Integer = 0 To companyds.Tables(0).Rows.Count - 1
                            If companyds.Tables(0).Rows(iCtr).Item("cname") = curCompany Then
                                companyds.Tables(0).Rows(iCtr).Item("cname") = newCompany
                                companyds.AcceptChanges()
                            End If
                            companyds.WriteXml(appPath & "\" & compsFile)
                        Next
                        Dim needSave As Boolean = False
                        For iCtr As Integer = 0 To abds.Tables(0).Rows.Count - 1
                            Dim curvalue As String = ""
                            If Not IsDBNull(abds.Tables(0).Rows(iCtr).Item("company")) Then
                                curvalue = abds.Tables(0).Rows(iCtr).Item("company")
                            End If

                            If curvalue = curCompany Then
                                abds.Tables(0).Rows(iCtr).Item("company") = newCompany
                                needSave = True
                            End If
                        Next
                        If needSave Then
                            abds.AcceptChanges()
                            abds.WriteXml(appPath & "\" & abFile)
                        End If
                        ' Selecting the new name reloads its contacts and updates curCName.
                        lbCompany.SelectedItem = newCompany
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' After OK, deletes the selected company, blanks it in every contact that had it, and selects
    ''' the first remaining company to refresh the grid.
    ''' </summary>
    Private Sub cmdDropCompany_Click(sender As Object, e As EventArgs) Handles cmdDropCompany.Click
        Dim curCompany As String = lbCompany.SelectedItem
        Dim msg As String = "The " + curCompany + " company will be removed from any assigned contacts."

        Dim response As DialogResult
        response = MessageBox.Show(msg, "Remove Company Name", MessageBoxButtons.OKCancel,
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If response = DialogResult.Cancel Then
            Exit Sub
        Else
            Dim numCompany As Integer = 0
            ' Rows are scanned from the end, so deletions committed at once by AcceptChanges do
            ' not make the loop skip a row.
            numCompany = companyds.Tables(0).Rows.Count - 1
            While numCompany >= 0
                If companyds.Tables(0).Rows(numCompany).Item("cname") = curCompany Then
                    companyds.Tables(0).Rows(numCompany).Delete()
                    companyds.AcceptChanges()
                End If
                companyds.WriteXml(appPath & "\" & compsFile)
                numCompany -= 1
            End While
            lbCompany.Items.Remove(curCompany)
            Dim temp As Integer = lbCompany.Items.Count
            If temp = 1 Then
                lblCompanyCount.Text = CStr(temp) & " Company Name"
            Else
                lblCompanyCount.Text = CStr(temp) & " Company Names"
            End If
            Dim needSave As Boolean = False
            For iCtr As Integer = 0 To abds.Tables(0).Rows.Count - 1
                Dim curvalue As String = ""
                If Not IsDBNull(abds.Tables(0).Rows(iCtr).Item("company")) Then
                    curvalue = abds.Tables(0).Rows(iCtr).Item("company")
                End If
                If curvalue = curCompany Then
                    ' Matching contacts get an empty string rather than DBNull, the same value a
                    ' single-group field gets when its group is dropped.
                    abds.Tables(0).Rows(iCtr).Item("company") = ""
                    needSave = True
                End If
            Next
            If needSave Then
                abds.AcceptChanges()
                abds.WriteXml(appPath & "\" & abFile)
            End If

            If lbCompany.Items.Count > 0 Then
                lbCompany.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the member editor for curCName, then recounts the grid's rows minus the header row
    ''' without reselecting the company. The label therefore reports whatever the grid holds after
    ''' the dialog closes.
    ''' </summary>
    Private Sub cmdEditCompany_Click(sender As Object, e As EventArgs) Handles cmdEditCompany.Click
        Dim dialog = New frmCompUsers With {
            .getCName = curCName
        }
        dialog.ShowDialog()
        Dim temp As Integer = fgCompanies.Rows.Count - 1
        If temp = 1 Then
            lblCompanyContactCount.Text = CStr(temp) & " Contact" & " in " & curCName
        Else
            lblCompanyContactCount.Text = CStr(temp) & " Contacts" & " in " & curCName
        End If
    End Sub

    ''' <summary>
    ''' Builds a text export for curCName: the company name on the first line, then one line per
    ''' grid row with the full name passed through csvField, a comma and the ename column. Row 0 is
    ''' skipped as the header, and nothing happens when curCName is empty.
    ''' </summary>
    Private Sub cmdExportCompany_Click(sender As Object, e As EventArgs) Handles cmdExportCompany.Click
        Dim exportList As String = ""
        If curCName.Length = 0 Then
            Exit Sub
        Else
            exportList = curCName & vbCrLf
        End If
        For icntr As Integer = 1 To fgCompanies.Rows.Count - 1
            exportList += csvField(fgCompanies.Rows(icntr).Item("fname") & " " & fgCompanies.Rows(icntr).Item("lname")) & "," &
                fgCompanies.Rows(icntr).Item("ename") & vbCrLf
        Next
        getFile(exportList)
    End Sub

    ''' <summary>
    ''' Builds the group export in the same layout, headed by curGName, with the contact's company
    ''' added as a third field through csvField.
    ''' </summary>
    Private Sub cmdExportGroup_Click(sender As Object, e As EventArgs) Handles cmdExportGroup.Click
        Dim exportList As String = ""
        If curGName.Length = 0 Then
            Exit Sub
        Else
            exportList = curGName & vbCrLf
        End If
        For icntr As Integer = 1 To fgGroupUsers.Rows.Count - 1
            exportList += csvField(fgGroupUsers.Rows(icntr).Item("fname") & " " & fgGroupUsers.Rows(icntr).Item("lname")) & "," &
                fgGroupUsers.Rows(icntr).Item("ename") & "," & csvField(fgGroupUsers.Rows(icntr).Item("company")) & vbCrLf
        Next
        getFile(exportList)
    End Sub

End Class
