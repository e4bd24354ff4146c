' Manages the address book's contact grids and the group and company filter lists on the main
' form. Contacts live in the abds DataSet, which is saved as XML under appPath. Adding or dropping
' a contact rewrites that file, rebinds fgUsers to a new DataView, reapplies any active find,
' group and company filters, and then restores the scroll position and selection. Two helpers
' format secondary grids in the same way, deriving a group count per row from the pipe-delimited
' groups field. Two more reload groupsds and companyds from their schema and XML files into the
' filter combo boxes, each headed by a " No Filter" entry.
Imports System.IO
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Formats fgGroupUsers and fills its group-count column from the bound rows, so it must run
    ''' after DataSource is assigned. Without a DataSource the grid is cut back to its header row.
    ''' </summary>
    Private Sub SetGroupUserGrid()
        Dim str As String, j As Integer, i As Integer

        Me.fgGroupUsers.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.ExtendedSelection
        Me.fgGroupUsers.Cols(ABCOLS.Ignore).Visible = False
        Me.fgGroupUsers.Cols(ABCOLS.FName).Width = 80
        Me.fgGroupUsers.Cols(ABCOLS.LName).Width = 100
        Me.fgGroupUsers.Cols(ABCOLS.Email).Width = 200
        Me.fgGroupUsers.Cols(ABCOLS.Phone).Visible = False
        Me.fgGroupUsers.Cols(ABCOLS.Company).Width = 140
        Me.fgGroupUsers.Cols(ABCOLS.Comments).Visible = False
        Me.fgGroupUsers(0, ABCOLS.FName) = "First Name"
        Me.fgGroupUsers(0, ABCOLS.LName) = "Last Name"
        Me.fgGroupUsers(0, ABCOLS.Email) = "Email Address"
        Me.fgGroupUsers(0, ABCOLS.Company) = "Company"
        Me.fgGroupUsers.Cols(ABCOLS.GrpCount).AllowEditing = True
        If Not Me.fgGroupUsers.DataSource Is Nothing Then
            ' Row 0 holds the captions set above, so data rows start at 1.
            For i = 1 To Me.fgGroupUsers.Rows.Count - 1
                str = ""
                If Not IsDBNull(Me.fgGroupUsers.Rows(i).Item(ABCOLS.Groups)) Then
                    str = Me.fgGroupUsers.Rows(i).Item(ABCOLS.Groups)
                End If
                j = 0
                ' Only a non-empty string is split, because splitting "" would still give one
                ' element. So "A|B|C" counts 3 and a null or empty field counts 0.
                If str.Length > 0 Then
                    j = str.Split("|").Count
                End If
                Me.fgGroupUsers(i, ABCOLS.GrpCount) = j
            Next
        Else
            Me.fgGroupUsers.Rows.Count = 1
        End If
        ' The Groups and GrpCount columns are filled but stay hidden.
        Me.fgGroupUsers.Cols(ABCOLS.Comments).Visible = False
        Me.fgGroupUsers.Cols(ABCOLS.Groups).Visible = False
        Me.fgGroupUsers.Cols(ABCOLS.GrpCount).Visible = False

        Me.fgGroupUsers.AllowEditing = False
        Me.fgGroupUsers.Refresh()
    End Sub
    ''' <summary>
    ''' Repeats the group grid's setup line for line on fgCompanies, so a layout change to one must
    ''' be copied to the other.
    ''' </summary>
    Private Sub SetCompanyUserGrid()
        Dim str As String, j As Integer, i As Integer

        Me.fgCompanies.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.ExtendedSelection
        Me.fgCompanies.Cols(ABCOLS.Ignore).Visible = False
        Me.fgCompanies.Cols(ABCOLS.FName).Width = 80
        Me.fgCompanies.Cols(ABCOLS.LName).Width = 100
        Me.fgCompanies.Cols(ABCOLS.Email).Width = 200
        Me.fgCompanies.Cols(ABCOLS.Phone).Visible = False
        Me.fgCompanies.Cols(ABCOLS.Company).Width = 140
        Me.fgCompanies.Cols(ABCOLS.Comments).Visible = False
        Me.fgCompanies(0, ABCOLS.FName) = "First Name"
        Me.fgCompanies(0, ABCOLS.LName) = "Last Name"
        Me.fgCompanies(0, ABCOLS.Email) = "Email Address"
        Me.fgCompanies(0, ABCOLS.Company) = "Company"
        Me.fgCompanies.Cols(ABCOLS.GrpCount).AllowEditing = True
        If Not Me.fgCompanies.DataSource Is Nothing Then
            For i = 1 To Me.fgCompanies.Rows.Count - 1
                str = ""
                If Not IsDBNull(Me.fgCompanies.Rows(i).Item(ABCOLS.Groups)) Then
                    str = Me.fgCompanies.Rows(i).Item(ABCOLS.Groups)
                End If
                j = 0
                If str.Length > 0 Then
                    j = str.Split("|").Count
                End If
                Me.fgCompanies(i, ABCOLS.GrpCount) = j
            Next
        Else
            Me.fgCompanies.Rows.Count = 1
        End If
        Me.fgCompanies.Cols(ABCOLS.Comments).Visible = False
        Me.fgCompanies.Cols(ABCOLS.Groups).Visible = False
        Me.fgCompanies.Cols(ABCOLS.GrpCount).Visible = False

        Me.fgCompanies.AllowEditing = False
        Me.fgCompanies.Refresh()
    End Sub
    Private Sub cmdDrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrop.Click
        Dim ans As DialogResult
        Dim i As Integer
        Dim selIx As Integer
        Dim curRow As Integer
        Dim saveRowSel As Integer

        selIx = 0
        ' Keeps the scroll position so the view can return there after the grid is rebound.
        curRow = Me.fgUsers.TopRow
        saveRowSel = 0
        selIx = Me.fgUsers.Rows.Selected.Count
        If (selIx = 0) Then
            MsgBox("You did not select any contacts to drop.", MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
            Me.fgUsers.Focus()
            Exit Sub
        ElseIf selIx = 1 Then
            saveRowSel = Me.fgUsers.RowSel
        Else
            For i = 1 To Me.fgUsers.Rows.Count - 1
                If Me.fgUsers.Rows(i).Selected Then
                    saveRowSel = i
                    Exit For
                End If
            Next
        End If

        ans = MessageBox.Show("You have selected one or more contacts to be dropped from your address " &
                              "book and group list. Are you sure you want to drop them now?  There is no " &
                              "UNDO option.  ", "Warning - Are you sure?", MessageBoxButtons.YesNo)
        If ans = DialogResult.No Then
            Exit Sub
        End If
        selIx = 0
        ' Walks upward from the last row so each removal cannot shift the rows still to be
        ' checked. Walking downward, removing row 3 would move row 5 into slot 4, and it would be
        ' skipped.
        For i = Me.fgUsers.Rows.Count - 1 To 1 Step -1
            If Me.fgUsers.Rows(i).Selected Then
                Me.fgUsers.Rows.Remove(i)
                selIx = selIx + 1
            End If
        Next
        If selIx > 0 Then
            Try
                ' Commits the removals in the DataSet before the file is rewritten. The row count
                ' is then read back from the table.
                abds.AcceptChanges()
                abds.WriteXml(appPath & "\" & abFile)
                abCount = abds.Tables(0).Rows.Count
                Dim dv0 As DataView = New DataView(abds.Tables(0))
                Me.fgUsers.DataSource = dv0
                fgUsers.Refresh()
            Catch ex As Exception
                MsgBox("An error occurred while writing the user file.", MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
            End Try
        End If

        ' Rebinding resets the grid's layout, so it is set up again before the filters run.
        SetupUserGrid()

        ' See if we should re-filter
        If Me.tbFind.Text <> "" Then
            ' Reruns the find handler so an active search still narrows the new list.
            Me.cmdFind.PerformClick()
        End If
        If Me.cbGroups.Text <> "" Then
            cbGroupsRefresh(Me.cbGroups.Text)
        End If
        If Me.cbCompany.Text <> "" Then
            cbCompanyRefresh(Me.cbCompany.Text)
        End If
        Me.fgUsers.TopRow = curRow
        ' maxrow is taken after the filters are reapplied, so it reflects the rows now visible.
        Dim maxrow As Integer = Me.fgUsers.Rows.Count - 1
        For i = Me.fgUsers.Rows.Count - 1 To 1 Step -1
            If Me.fgUsers.Rows(i).Selected Then
                Me.fgUsers.Rows(i).Selected = False
            End If
        Next
        ' If the remembered row is past the end, the last row is selected instead. For example,
        ' dropping row 10 of 10 leaves maxrow at 9, so row 9 gets selected.
        If saveRowSel > 0 Then
            If saveRowSel > maxrow Then
                Me.fgUsers.Rows(maxrow).Selected = True
            Else
                Me.fgUsers.Rows(saveRowSel).Selected = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens frmUser in add mode and changes the address book only if the dialog reports valid
    ''' input.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim uf As New frmUser
        Dim i As Integer
        Dim curRow As Integer

        uf.addMode = True
        uf.ShowDialog()

        If uf.isValid Then
            curRow = Me.fgUsers.TopRow
            Dim tfname As String = uf.getFName
            Dim tlname As String = uf.getLName
            Dim temail As String = uf.getEmail
            Dim tphone As String = uf.getPhone
            Dim tcompany As String = uf.getCName
            Dim tcomments As String = uf.getComments
            Dim tgroups As String = uf.getGroups
            Dim tgrpcount As Integer = 0
            ' Uses the same count rule as the grid helpers: an empty groups string gives 0.
            If tgroups.Length > 0 Then
                tgrpcount = tgroups.Split("|").Count
            End If

            ' -1 means no existing contact has this email address.
            Dim doUpdate As Integer = -1

            ' Email is matched case-insensitively, so it acts as the key. Entering an existing
            ' address overwrites that contact instead of adding a duplicate. The loop trusts
            ' abCount to equal the table's row count, which is why it is refreshed after every
            ' save.
            For i = 0 To abCount - 1
                If LCase(temail) = LCase(abds.Tables(0).Rows(i).Item("ename")) Then
                    doUpdate = i
                    Exit For
                End If
            Next

            If doUpdate >= 0 Then
            abds.Tables(0).Rows(doUpdate).Item("fname") = tfname
            abds.Tables(0).Rows(doUpdate).Item("lname") = tlname
            abds.Tables(0).Rows(doUpdate).Item("ename") = temail
            abds.Tables(0).Rows(doUpdate).Item("company") = tcompany
            abds.Tables(0).Rows(doUpdate).Item("phone") = tphone
            abds.Tables(0).Rows(doUpdate).Item("comments") = tcomments
            abds.Tables(0).Rows(doUpdate).Item("groups") = tgroups
            abds.Tables(0).Rows(doUpdate).Item("grpcount") = tgrpcount
            Else
            Dim objNewRow As DataRow
            objNewRow = abds.Tables(0).NewRow
            objNewRow("fname") = tfname
            objNewRow("lname") = tlname
            objNewRow("ename") = temail
            objNewRow("company") = tcompany
            objNewRow("phone") = tphone
            objNewRow("comments") = tcomments
            objNewRow("groups") = tgroups
            objNewRow("grpcount") = tgrpcount
            abds.Tables(0).Rows.Add(objNewRow)
            End If
            ' With an empty appPath the file is written to a path relative to the working
            ' directory.
            If appPath.Length > 0 Then
                abds.WriteXml(appPath & "\" & abFile)
            Else
                abds.WriteXml(abFile)
            End If
            abCount = abds.Tables(0).Rows.Count

            ' A new DataView picks up the added or changed row, and SetupUserGrid then formats it.
            Dim dv0 As DataView = New DataView(abds.Tables(0))
            Me.fgUsers.DataSource = dv0
            SetupUserGrid()

            Me.fgUsers.Refresh()
            ' Both filter combos are rebuilt from their XML files before the filters are
            ' reapplied.
            refreshCompanyList()
            refreshGroupList()
            If Me.tbFind.Text <> "" Then
                Me.cmdFind.PerformClick()
            End If
            If Me.cbGroups.Text <> "" Then
                cbGroupsRefresh(Me.cbGroups.Text)
            End If
            If Me.cbCompany.Text <> "" Then
                cbCompanyRefresh(Me.cbCompany.Text)
            End If
            Me.fgUsers.TopRow = curRow
            ' Selects the contact just saved, looked up by its email.
            selectUser(temail)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the group filter combo. The " No Filter" entry is added before the Try, so it stays
    ''' even if loading fails; any error is shown in a message box.
    ''' </summary>
    Private Sub refreshGroupList()
        Me.cbGroups.Items.Clear()
        Me.cbGroups.Items.Add(" No Filter")
        Try
            groupsds.Clear()
            ' The schema is loaded first, so the table and its gname column exist even when no
            ' group file has been written yet.
            groupsds.ReadXmlSchema(appPath & "\" & gpsSchemaFile)
            Dim fileInfo As FileInfo = New FileInfo(appPath & "\" & gpsFile)
            ' A missing group file is skipped, which leaves only the " No Filter" entry. Unlike
            ' the company list, no empty file is created.
            If fileInfo.Exists Then
                groupsds.ReadXml(appPath & "\" & gpsFile)
            End If

            If groupsds.Tables.Count > 0 Then
                If groupsds.Tables(0).Rows.Count > 0 Then
                    For z As Integer = 0 To groupsds.Tables(0).Rows.Count - 1
                        Me.cbGroups.Items.Add(groupsds.Tables(0).Rows(z).Item("gname"))
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Startup Error")
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the company filter combo from companyds in the same way, listing each row's cname.
    ''' </summary>
    Private Sub refreshCompanyList()
        Me.cbCompany.Items.Clear()
        Me.cbCompany.Items.Add(" No Filter")
        Try
            companyds.Clear()
            companyds.ReadXmlSchema(appPath & "\" & compSchemaFile)
            Dim fileInfo As FileInfo = New FileInfo(appPath & "\" & compsFile)
            ' When the company file is missing, the DataSet, emptied by Clear above, is written
            ' out to create it, so later reads find a file.
            If Not fileInfo.Exists Then
                companyds.WriteXml(appPath & "\" & compsFile)
            Else
                companyds.ReadXml(appPath & "\" & compsFile)
            End If

            If companyds.Tables.Count > 0 Then
                If companyds.Tables(0).Rows.Count > 0 Then
                    For z As Integer = 0 To companyds.Tables(0).Rows.Count - 1
                        Me.cbCompany.Items.Add(companyds.Tables(0).Rows(z).Item("cname"))
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Startup Error")
        End Try

    End Sub
End Class
