' Loads the address book into the shared dataset abds from its XML file, merges in a pending
' contact import and an optional group file, and then supports editing one contact and filtering
' the contact grid by group or company. refreshContacts validates the imported rows, assigns
' groups, archives the consumed import files and writes abds back to abFile. EditUser,
' cbGroupsRefresh and cbCompanyRefresh each bind a fresh DataView over abds to fgUsers. They use
' the sort column and order that fgUsers_AfterSort records. The two filter refresh methods share
' the filterChange flag so that clearing one combo box does not trigger a second filter pass.
Imports System.IO
Imports C1.Win.C1FlexGrid
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub refreshContacts()
        ' refresh the address book from the imported contacts file and check for errors
        ' clear address book contents
        abds.Clear()

        ' The schema is read before any data so the table has its columns even when no data file
        ' exists yet; the empty file written below then carries that structure.
        abds.ReadXmlSchema(appPath + "\" + abSchemaFile)
        ' Get contacts
        If Not (New FileInfo(appPath + "\" + abFile)).Exists Then
            abds.WriteXml(appPath + "\" + abFile)
        Else
            abds.ReadXml(appPath + "\" + abFile)
        End If

        Dim i As Integer = 0
        Dim foundInvalidAsterisk As Boolean = False

        Try
            ' abFilex is the pending import file. Everything in this block runs only when it
            ' exists, and it is moved away at the end so the same import is not merged again.
            Dim fl As New FileInfo(appPath + "\" + abFilex)
            If fl.Exists Then
                Dim iCount As Integer, sContacts As String
                iCount = abds.Tables(0).Rows.Count
                ' if there are no contacts in the address book then there is only one contact in the file
                sContacts = ""
                ' With an empty book, the import is read straight into abds, so its rows become
                ' the book. A row missing fname, lname or ename is listed in sContacts and
                ' deleted. Names that are present are passed through checkName and written back.
                If iCount = 0 Then
                    abds.ReadXml(appPath + "\" + abFilex)
                    Dim j As Integer = 0
                    ' From the last row down: a deleted row that was only just read is removed at
                    ' once, and the rows not yet visited keep their indexes.
                    For j = abds.Tables(0).Rows.Count - 1 To 0 Step -1
                        Dim contactError As Boolean = False
                        Dim repl As String = ""
                        ' go thru the contact file verifying all is good
                        If IsDBNull(abds.Tables(0).Rows(j)("fname")) Then
                            contactError = True
                        Else
                            repl = checkName(abds.Tables(0).Rows(j)("fname"))
                            abds.Tables(0).Rows(j)("fname") = repl
                        End If
                        If IsDBNull(abds.Tables(0).Rows(j)("lname")) Then
                            contactError = True
                        Else
                            repl = checkName(abds.Tables(0).Rows(j)("lname"))
                            abds.Tables(0).Rows(j)("lname") = repl
                        End If
                        If IsDBNull(abds.Tables(0).Rows(j)("ename")) Then
                            contactError = True
                        End If
                        ' The reported row is only marked deleted here; it leaves the table when
                        ' AcceptChanges runs before the save.
                        If contactError Then
                            sContacts += "FName: " & abds.Tables(0).Rows(j)("fname") & " LName: " & abds.Tables(0).Rows(j)("lname") & " Email: " & abds.Tables(0).Rows(j)("ename") & vbCrLf
                            abds.Tables(0).Rows(j).Delete()
                        End If
                    Next j
                Else
                    ' move the import to a temp dataset to avoid a duplicate error when contact is in both the export and new addressbook
                    Dim c1ds As New System.Data.DataSet
                    c1ds.ReadXml(appPath + "\" + abFilex)
                    Dim j As Integer = 0
                    ' An import row is added only when no contact in abds has the same email. A
                    ' row added earlier in this loop counts too, so if the import holds a@x twice,
                    ' the first is added and the second is skipped without being reported.
                    For j = 0 To c1ds.Tables(0).Rows.Count - 1
                        Dim ename As String
                        ' A missing email reads as "", so the row is reported as missing data below.
                        ename = c1ds.Tables(0).Rows(j)("ename").ToString()
                        Dim contactFound As Boolean = False
                        For i = 0 To abds.Tables(0).Rows.Count - 1
                            ' now avoid duplicate email addresses
                            If abds.Tables(0).Rows(i)("ename") = ename Then
                                contactFound = True
                            End If
                        Next
                        If Not contactFound Then
                            Try
                                Dim newRow As DataRow
                                Dim contactError As Boolean = False
                                ' The new row fills the columns the import lacks with empty
                                ' strings and a grpcount of 0. When any of the three required
                                ' fields is missing, the row is only reported and is never added
                                ' to abds.
                                newRow = abds.Tables(0).NewRow

                                If IsDBNull(c1ds.Tables(0).Rows(j)("fname")) Then
                                    newRow("fname") = ""
                                    contactError = True
                                Else
                                    newRow("fname") = checkName(c1ds.Tables(0).Rows(j)("fname"))
                                End If
                                If IsDBNull(c1ds.Tables(0).Rows(j)("lname")) Then
                                    newRow("lname") = ""
                                    contactError = True
                                Else
                                    newRow("lname") = checkName(c1ds.Tables(0).Rows(j)("lname"))
                                End If
                                If IsDBNull(c1ds.Tables(0).Rows(j)("ename")) Then
                                    newRow("ename") = ""
                                    contactError = True
                                Else
                                    newRow("ename") = c1ds.Tables(0).Rows(j)("ename")
                                End If
                                newRow("company") = ""
                                newRow("phone") = ""
                                newRow("comments") = ""
                                newRow("groups") = ""
                                newRow("grpcount") = 0
                                If contactError Then
                                    sContacts += "FName: " & newRow("fname") & " LName: " & newRow("lname") & " Email: " & newRow("ename") & vbCrLf
                                Else
                                    abds.Tables(0).Rows.Add(newRow)
                                End If
                            Catch ex As Exception
                                MsgBox(ex.Message, vbInformation + vbOKOnly, "Analyst Data Exchange Address Book Startup Error")
                                ' Returning here skips the save and the file moves below, so
                                ' abFilex stays on disk and is processed again on the next call.
                                Return
                            End Try
                        End If
                    Next j
                End If

                ' Now Add contact groups -- imported from optional input groups file
                Dim c1Group As New FileInfo(appPath + "\group.xml")
                If c1Group.Exists Then
                    Dim gds As New System.Data.DataSet
                    gds.ReadXml(appPath + "\group.xml")
                    Dim j As Integer = 0
                    ' Each group record pairs a contact email with a group name, and the group is
                    ' added to every contact whose ename matches.
                    For j = 0 To gds.Tables(0).Rows.Count - 1
                        Dim ename As String
                        ' A record with no email reads as "" and matches no contact.
                        ename = gds.Tables(0).Rows(j)("ename").ToString()

                        For i = 0 To abds.Tables(0).Rows.Count - 1
                            ' now add the group to the user account
                            If abds.Tables(0).Rows(i)("ename") = ename Then
                                Dim newGroup As String = ""
                                If IsDBNull(gds.Tables(0).Rows(j)("gname")) Then
                                Else
                                    ' The name is cleaned by checkName, and then quotes and pipes
                                    ' are stripped, because "|" separates the entries of the
                                    ' groups column. foundInvalidAsterisk is set only when the
                                    ' original name held "*" and the cleaned name differs from it,
                                    ' which triggers the asterisk message after the save.
                                    newGroup = checkName(gds.Tables(0).Rows(j)("gname"))
                                    If newGroup.IndexOf("'"c) > -1 Then
                                        newGroup = newGroup.Replace("'", "")
                                    End If
                                    ' be sure no invalid group name character which is '|'
                                    If newGroup.IndexOf("|"c) > -1 Then
                                        newGroup = newGroup.Replace("|", "")
                                    End If
                                    If newGroup <> gds.Tables(0).Rows(j)("gname") Then
                                        If CStr(gds.Tables(0).Rows(j)("gname")).IndexOf("*") > -1 Then
                                            foundInvalidAsterisk = True
                                        End If
                                    End If
                                End If
                                ' A record with no group name adds nothing.
                                If newGroup.Length = 0 Then Continue For
                                ' add the new group to the user record
                                Dim groupString As String = ""
                                If IsDBNull(abds.Tables(0).Rows(i)("groups")) Then
                                Else
                                    groupString = abds.Tables(0).Rows(i)("groups")
                                End If
                                Dim x As Integer = 0
                                Dim groupfound As Boolean = False
                                Dim gp() As String
                                ' groups holds a "|"-joined list. Adding "HR" to "Sales|Ops" gives
                                ' "Sales|Ops|HR" and a grpcount of 3, while adding "Ops" leaves
                                ' the list as it is. An empty list simply takes the new name.
                                If groupString.Length = 0 Then
                                    abds.Tables(0).Rows(i)("groups") = newGroup
                                Else
                                    gp = groupString.Split("|")
                                    For x = 0 To gp.Length - 1
                                        If gp(x) = newGroup Then groupfound = True
                                    Next
                                    If Not groupfound Then
                                        abds.Tables(0).Rows(i)("groups") += "|" + newGroup
                                    End If
                                End If
                                abds.Tables(0).Rows(i)("grpcount") = CStr(abds.Tables(0).Rows(i)("groups")).Split("|").Length
                                ' now see if the grouup should be added to the global group listing
                                groupfound = False
                                ' The global group list is reloaded from disk for each matching
                                ' contact. A group written to gpsFile for an earlier contact is
                                ' therefore found here and not added twice.
                                groupsds.Clear()
                                groupsds.ReadXmlSchema(appPath + "\" + gpsSchemaFile)
                                If (New FileInfo(appPath + "\" + gpsFile)).Exists Then
                                    groupsds.ReadXml(appPath + "\" + gpsFile)
                                End If

                                For x = 0 To groupsds.Tables(0).Rows.Count - 1
                                    If groupsds.Tables(0).Rows(x)("gname") = newGroup Then
                                        groupfound = True
                                    End If
                                Next
                                If Not groupfound Then
                                    ' add the new group to the global group names
                                    Dim groupNew As DataRow
                                    groupNew = groupsds.Tables(0).NewRow
                                    groupNew("gname") = newGroup
                                    groupsds.Tables(0).Rows.Add(groupNew)
                                    groupsds.AcceptChanges()
                                    groupsds.WriteXml(appPath + "\" + gpsFile)
                                End If

                            End If
                        Next
                    Next j
                    ' The consumed group file is archived. The first one becomes grporg.xml, and
                    ' each later one replaces grpalt.xml. Deleting group.xml keeps it from being
                    ' applied again.
                    If (New FileInfo(appPath + "\grporg.xml")).Exists Then
                        Dim g As New FileInfo(appPath + "\grpalt.xml")
                        If g.Exists Then
                            g.Delete()
                        End If
                        c1Group.CopyTo(appPath + "\grpalt.xml")
                        c1Group.Delete()
                    Else
                        c1Group.CopyTo(appPath + "\grporg.xml")
                        c1Group.Delete()
                    End If

                End If

                ' reset the import file names for the next import
                ' rename the pro import file name to the export file name
                If (New FileInfo(appPath + "\" + abFilex1)).Exists Then
                    ' move the pro import to the org import name
                    Dim f As FileInfo = New FileInfo(appPath + "\" + abFilex2)
                    If f.Exists Then
                        f.Delete()
                    End If
                    fl.CopyTo(appPath + "\" + abFilex2)
                    fl.Delete()
                Else
                    ' move the org import to the pro import name
                    fl.CopyTo(appPath + "\" + abFilex1)
                    fl.Delete()
                End If
                ' AcceptChanges drops the rows marked deleted above before abds is written to
                ' abFile.
                abds.AcceptChanges()
                abds.WriteXml(appPath + "\" + abFile)

                ' Skipped contacts are reported only after the save, so the merge is already on
                ' disk when the message appears.
                If sContacts.Length > 0 Then
                    MsgBox("The following contacts were missing required data and were not imported: " + vbCrLf + vbCrLf + sContacts,
                       vbInformation + vbOKOnly, "Analyst Data Exchange Address Book Import Issue")
                End If
                If (foundInvalidAsterisk) Then
                    MsgBox("You have one or more asterisks in your old ADX address book which had to be replaced because they will inhibit the new search feature.  " +
                        "Your asterisk(s) have been replaced with an underscore.",
                    vbInformation + vbOKOnly, "Analyst Data Exchange Address Book Import Issue")
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbInformation + vbOKOnly, "Analyst Data Exchange Address Book Startup Error")
        End Try

    End Sub

    ''' <summary>
    ''' The sort column index, column name and order text are recorded here. EditUser and both
    ''' filter refresh methods use them to rebuild a DataView with the same sort, and they test the
    ''' order text against "Ascending". While the grid is sorted by company or grpcount, the
    ''' assign-company and assign-group menu items are disabled and relabelled.
    ''' </summary>
    Private Sub fgUsers_AfterSort(sender As Object, e As SortColEventArgs) Handles fgUsers.AfterSort
        userSortIndex = e.Col
        userSortItem = fgUsers.Cols(e.Col).Name
        userSortOrder = e.Order.ToString

        If userSortItem = "company" Or userSortItem = "grpcount" Then
            tsmCompany.Enabled = False
            tsmCompany.Text = "Assign company (not available with sort)"
            tsmGroup.Enabled = False
            tsmGroup.Text = "Assign group (not available with sort)"
        Else
            tsmCompany.Enabled = True
            tsmCompany.Text = "Assign company"
            tsmGroup.Enabled = True
            tsmGroup.Text = "Assign group"
        End If
    End Sub

    Private Sub fgUsers_DoubleClick(sender As Object, e As System.EventArgs) Handles fgUsers.DoubleClick
        EditUser()
    End Sub


    Private Sub tabAddType_Click(sender As System.Object, e As System.EventArgs) Handles tabAddType.Click

    End Sub
    ''' <summary>
    ''' The email is matched without regard to case. The first matching row fills a new cUser, and
    ''' phone, company, comments and groups map DBNull to "". When nothing matches, the untouched
    ''' new cUser is returned, and EditUser treats an empty email as not found.
    ''' </summary>
    Function getUser(ByVal email As String) As cUser
        Dim foundUser As New cUser
        ' this functions returns a user object based on the user email address
        Dim i As Integer = 0
        For i = 0 To abds.Tables(0).Rows.Count - 1
            If LCase(abds.Tables(0).Rows(i)("ename")) = LCase(email) Then
                ' user is found so setup the user object
                foundUser.email = email
                foundUser.fName = abds.Tables(0).Rows(i)("fname")
                foundUser.lName = abds.Tables(0).Rows(i)("lname")

                If Not IsDBNull(abds.Tables(0).Rows(i)("phone")) Then
                    foundUser.phone = abds.Tables(0).Rows(i)("phone")
                Else
                    foundUser.phone = ""
                End If

                If Not IsDBNull(abds.Tables(0).Rows(i)("company")) Then
                    foundUser.cName = abds.Tables(0).Rows(i)("company")
                Else
                    foundUser.cName = ""
                End If

                If Not IsDBNull(abds.Tables(0).Rows(i)("comments")) Then
                    foundUser.comments = abds.Tables(0).Rows(i)("comments")
                Else
                    foundUser.comments = ""
                End If

                If Not IsDBNull(abds.Tables(0).Rows(i)("groups")) Then
                    foundUser.groups = abds.Tables(0).Rows(i)("groups")
                Else
                    foundUser.groups = ""
                End If

                Exit For
            End If
        Next i
        Return foundUser
    End Function
    ''' <summary>
    ''' Edits the contact in the grid's current row through a frmUser dialog prefilled from getUser.
    ''' When the dialog reports isValid, the edited values go back into abds, which is saved and
    ''' rebound with the recorded sort. The active find text, group filter and company filter are
    ''' then reapplied, and the scroll position and selection are restored. A current row of -1 does
    ''' nothing.
    ''' </summary>
    Private Sub EditUser()
        Dim userRow As Integer = fgUsers.Row
        If userRow <> -1 Then
            Dim lastUserRow As Integer = fgUsers.TopRow
            Dim selectedUserEmail As String = fgUsers.Item(userRow, "ename")
            ' The original email is kept because the dialog may change it, and the row to update
            ' is found by this old value.
            Dim tmpEmail As String = selectedUserEmail

            Dim fuser As cUser
            fuser = getUser(selectedUserEmail)
            If fuser.email.Length = 0 Then Exit Sub

            Dim user As New frmUser
            user.addMode = True
            user.getEmail = fuser.email
            user.getFName = fuser.fName
            user.getLName = fuser.lName
            user.getPhone = fuser.phone
            user.getCName = fuser.cName
            user.getComments = fuser.comments
            user.getGroups = fuser.groups
            user.ShowDialog()

            If user.isValid Then
                fuser.fName = user.getFName
                fuser.lName = user.getLName
                fuser.email = user.getEmail
                fuser.phone = user.getPhone
                fuser.cName = user.getCName
                fuser.comments = user.getComments
                fuser.groups = user.getGroups
                Dim groups As String = ""
                If Not IsDBNull(fuser.groups) Then
                    groups = fuser.groups
                End If
                Dim grpCount As Integer = 0
                ' grpcount is the number of "|"-separated entries, for example "Sales|Ops" gives
                ' 2, and an empty groups string gives 0.
                If groups.Length > 0 Then grpCount = groups.Split("|").Count
                fuser.grpcount = grpCount

                Dim i As Integer
                Dim rowNum As Integer = -1
                For i = 0 To abds.Tables(0).Rows.Count - 1
                    If LCase(tmpEmail) = LCase(abds.Tables(0).Rows(i)("ename")) Then
                        rowNum = i
                        Exit For
                    End If
                Next i
                ' When no row holds the original email, the edited contact is added as a new row
                ' instead of updating one.
                If rowNum >= 0 Then
                    abds.Tables(0).Rows(rowNum)("fname") = fuser.fName
                    abds.Tables(0).Rows(rowNum)("lname") = fuser.lName
                    abds.Tables(0).Rows(rowNum)("ename") = fuser.email
                    abds.Tables(0).Rows(rowNum)("phone") = fuser.phone
                    abds.Tables(0).Rows(rowNum)("company") = fuser.cName
                    abds.Tables(0).Rows(rowNum)("comments") = fuser.comments
                    abds.Tables(0).Rows(rowNum)("groups") = fuser.groups
                    abds.Tables(0).Rows(rowNum)("grpcount") = fuser.grpcount
                Else
                    Dim newRow As DataRow
                    newRow = abds.Tables(0).NewRow
                    newRow("fname") = fuser.fName
                    newRow("lname") = fuser.lName
                    newRow("ename") = fuser.email
                    newRow("phone") = fuser.phone
                    newRow("company") = fuser.cName
                    newRow("comments") = fuser.comments
                    newRow("groups") = fuser.groups
                    newRow("grpcount") = fuser.grpcount
                    abds.Tables(0).Rows.Add(newRow)
                End If

                abds.AcceptChanges()
                ' With an empty appPath, the file name alone is used, which resolves against the
                ' current directory.
                If appPath.Length > 0 Then
                    abds.WriteXml(appPath + "\" + abFile)
                Else
                    abds.WriteXml(abFile)
                End If
                abCount = abds.Tables(0).Rows.Count
                Dim dView As New DataView(abds.Tables(0))
                ' Any recorded order other than "Ascending" sorts descending; for example, "lname"
                ' sorted descending becomes "lname desc".
                If userSortOrder = "Ascending" Then
                    dView.Sort = userSortItem
                Else
                    dView.Sort = userSortItem + " desc"
                End If

                fgUsers.DataSource = dView
                SetupUserGrid()
                fgUsers.Refresh()
                refreshCompanyList()
                refreshGroupList()
                ' The filters are reapplied so the rebound grid shows the same subset as before
                ' the edit.
                If tbFind.Text <> "" Then
                    cmdFind.PerformClick()
                End If
                If cbGroups.Text <> "" Then
                    cbGroupsRefresh(cbGroups.Text)
                End If
                If cbCompany.Text <> "" Then
                    cbCompanyRefresh(cbCompany.Text)
                End If
                ' The earlier top row is restored so the view does not jump, and the edited
                ' contact is then selected by its possibly new email.
                fgUsers.TopRow = lastUserRow
                selectUser(fuser.email)
            End If
        End If
    End Sub
    Private Sub cmdEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmdEdit.Click
        EditUser()
    End Sub
    ''' <summary>
    ''' Filters the grid to contacts whose "|"-separated groups list contains gText exactly. An
    ''' empty searchtext takes the text from the group combo box, and " No Filter" shows every
    ''' contact.
    ''' </summary>
    Private Sub cbGroupsRefresh(searchtext As String)
        ' Clearing cbCompany below raises its SelectedIndexChanged, which calls cbCompanyRefresh
        ' with filterChange set. That call resets the flag and exits, so only this filter is
        ' applied.
        If filterChange Then
            filterChange = False
            Exit Sub
        End If
        If cbCompany.SelectedIndex > -1 Then
            filterChange = True
            cbCompany.SelectedIndex = -1
        End If

        Dim gText As String = ""
        If searchtext.Length = 0 Then
            gText = cbGroups.SelectedItem
        Else
            gText = searchtext
        End If
        Dim spt As String()
        ' The filter works on a copy because non-matching rows are hidden by deleting them from
        ' the view, and doing that on abds itself would remove contacts from the book.
        Dim newDataSet As Data.DataSet = abds.Copy
        Dim ACount As Integer = abds.Tables(0).Rows.Count
        Dim dView As New DataView(newDataSet.Tables(0))
        dView.Sort = userSortItem & If(userSortOrder = "Ascending", "", " desc")
        If gText <> " No Filter" Then

            ' LIKE also finds names that hold the group's name; the loop keeps exact entries only.
            dView.RowFilter = "groups like '%" + Replace(gText, "'", "''") + "%'"
            For Each dvRow As DataRowView In dView
                Dim groups As String = dvRow("groups")
                Dim found As Boolean = False
                spt = groups.Split("|")
                For i As Integer = 0 To spt.Length - 1
                    If spt(i) = gText Then found = True
                Next
                If Not found Then
                    'the group was not found so delete this contact
                    dvRow.Delete()
                End If
            Next
        End If
        fgUsers.DataSource = dView
        setUserGrid()
        ' The grid row count minus one is compared with the number of contacts in abds. A result
        ' such as "12 of 40" shows that a filter is hiding rows.
        Dim i2 As Integer = fgUsers.Rows.Count - 1
        tbFind.Text = ""
        If i2 = ACount Then
            lblContactCount.Text = ACount & " Contacts"
        Else
            lblContactCount.Text = i2 & " of " & ACount
        End If
    End Sub
    Private Sub cbGroups_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbGroups.SelectedIndexChanged
        cbGroupsRefresh("")
    End Sub
    ''' <summary>
    ''' Filters the grid to contacts whose company equals cText exactly, with apostrophes doubled
    ''' for the filter expression. An empty searchtext takes the combo box item, and " No Filter"
    ''' removes the filter. The group combo box is cleared through the same filterChange handshake
    ''' described for cbGroupsRefresh.
    ''' </summary>
    Private Sub cbCompanyRefresh(searchtext As String)
        If filterChange Then
            filterChange = False
            Exit Sub
        End If
        If cbGroups.SelectedIndex > -1 Then
            filterChange = True
            cbGroups.SelectedIndex = -1
        End If

        Dim cText As String = ""
        If searchtext.Length = 0 Then
            cText = cbCompany.SelectedItem
        Else
            cText = searchtext
        End If
        Dim ACount As Integer = abds.Tables(0).Rows.Count
        ' Unlike the group filter, RowFilter alone hides the rows here, so the view can sit
        ' directly on abds without changing it.
        Dim dView As New DataView(abds.Tables(0))
        dView.Sort = userSortItem & If(userSortOrder = "Ascending", "", " desc")
        If cText <> " No Filter" Then
            dView.RowFilter = "company = '" + Replace(cText, "'", "''") + "'"
        End If
        fgUsers.DataSource = dView
        setUserGrid()
        tbFind.Text = ""
        Dim i As Integer = fgUsers.Rows.Count - 1
        If i = ACount Then
            lblContactCount.Text = ACount & " Contacts"
        Else
            lblContactCount.Text = i & " of " & ACount
        End If
    End Sub
    Private Sub cbCompany_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbCompany.SelectedIndexChanged
        cbCompanyRefresh("")
    End Sub

    Private Sub fgUsers_AfterSelChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgUsers.AfterSelChange
        ' While ignoreChange is set, the Edit button is left as it is. Otherwise it is enabled
        ' only for a single selected row, because EditUser acts on fgUsers.Row alone.
        If Not ignoreChange Then

            If fgUsers.Rows.Selected.Count > 1 Then
                cmdEdit.Enabled = False
            Else
                cmdEdit.Enabled = True
            End If
        End If
    End Sub


End Class
