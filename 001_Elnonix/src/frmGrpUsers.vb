Public Class frmGrpUsers
    Dim userSortOrder As String = "Ascending"
    Dim userSortItem As String = "lname"
    Dim gName As String = ""
    Dim abFile As String = "contacts.xml"
    Dim compsFile As String = "company.xml"
    Dim compSchemaFile As String = "company.xsd"

    Private Sub frmGrpUsers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetupSelectedList()
        SetupUserGrid()
        refreshCompanyList()
    End Sub

    ''' <summary>
    ''' Must be set before the form loads; Load builds both lists from this group name.
    ''' </summary>
    Friend Property getGName() As String
        Get
            'return the value from the class property
            Return gName
        End Get
        Set(ByVal Value As String)
            'assign the value to the class property
            gName = Value
        End Set
    End Property

    ''' <summary>
    ''' Changes are already written after each add or remove, so closing needs no save. The control
    ''' box is off, so this button is the way out.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub cmdAddContact_Click(sender As Object, e As EventArgs) Handles cmdAddContact.Click
        If fgAvailContacts.Rows.Selected.Count = 0 Then
            MsgBox("Please select from the list of available contacts.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Analyst Data Exchange Address Book")
            Exit Sub
        End If

        ' Grab the contact name from the text box...used later to refresh selection
        Dim tName As String = ""
        If tbFind.Text.Length > 0 Then
            tName = tbFind.Text
        End If

        Dim cboxItem As String
        For Each dr As C1.Win.C1FlexGrid.Row In fgAvailContacts.Rows.Selected
            Dim uName As String = CStr(dr("ename"))
            addThisUser(uName, gName)
        Next dr

        ' The selected list must be rebuilt first, since the grid hides every name that list
        ' holds.
        SetupSelectedList()
        SetupUserGrid()

        ' Reapplies the company filter and the search so the grid keeps the user's narrowing after
        ' the rebuild.
        cboxItem = CStr(cbCompany.SelectedItem)
        If cbCompany.SelectedItem IsNot Nothing AndAlso cboxItem.Length > 0 Then
            RefreshCompanyFilter()
        End If

        If tName.Length > 0 Then
            tbFind.Text = tName
            cmdFind.PerformClick()
        End If

        ' Each add is written to disk at once; closing the form saves nothing further.
        abds.WriteXml(appPath & "\" & abFile)
    End Sub

    Private Sub addThisUser(ByVal ename As String, ByVal gname As String)
        'function to add the specified user to the group
        Dim statusFlag As Boolean = False

        ' Expects ename to match a row; only the first match, dv(0), is updated.
        Dim dv As New DataView(abds.Tables(0))
        'Find existing users and group flags
        dv.RowFilter = "ename = '" & ename.Replace("'", "''") & "'"

        'Find any existing groups
        Dim groups As String = ""
        If Not IsDBNull(dv(0)("groups")) Then
            groups = CStr(dv(0)("groups"))
        End If

        'If first instance in the groups list...then set the group
        If groups.Length = 0 Then
            dv(0)("groups") = gname
            statusFlag = True

        Else
            'already a group in the mix...then concatinate
            dv(0)("groups") += "|" & gname
            statusFlag = True
        End If

        If statusFlag = True Then
            'commit the changes
            abds.AcceptChanges()

            'Write Xml and refresh screen
            abds.WriteXml(appPath & "\" & abFile)
        End If
    End Sub

    Private Sub cmdDropContact_Click(sender As Object, e As EventArgs) Handles cmdDropContact.Click
        If lbSelected.SelectedItems.Count = 0 Then
            MsgBox("Please select from the list of " & gName & " contacts.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Analyst Data Exchange Address Book")
            Exit Sub
        End If

        ' Grab the contact name from the text box...used later to refresh selection
        Dim tName As String = ""
        If tbFind.Text.Length > 0 Then
            tName = tbFind.Text
        End If

        Dim uName As String  'name of user to drop
        Dim statusFlag As Boolean = False 'Flag indicating a change occured...used to write xml
        Dim i As Integer = 0 'counted loop
        For i = 0 To lbSelected.SelectedItems.Count - 1
            uName = CStr(lbSelected.SelectedItems(i))
            Dim tempFlag As Boolean = dropThisUser(uName)
            abds.AcceptChanges()
            If tempFlag = True Then
                statusFlag = True
            End If
        Next
        If statusFlag = True Then
            'commit the changes
            abds.AcceptChanges()

            'Write Xml and refresh screen
            abds.WriteXml(appPath & "\" & abFile)
        End If

        Dim cboxItem As String
        SetupSelectedList()
        SetupUserGrid()

        cboxItem = CStr(cbCompany.SelectedItem)
        If cbCompany.SelectedItem IsNot Nothing AndAlso cboxItem.Length > 0 Then
            RefreshCompanyFilter()
        End If

        If tName.Length > 0 Then
            tbFind.Text = tName
            cmdFind.PerformClick()
        End If
    End Sub

    Private Function dropThisUser(uname As String) As Boolean
        'function to remove the specified user from the group list
        Dim statusFlag As Boolean = False

        Dim dv As New DataView(abds.Tables(0))
        'Find existing users with matching group flags
        dv.RowFilter = "groups LIKE '%" & gName.Replace("'", "''") & "%'"
        dv.Sort = userSortItem

        Dim iRow As Integer = 0
        Dim iCount As Integer = dv.Count - 1
        ' Walks from the last row up, so a row that leaves the view after its edit does not shift
        ' the rows still to be visited.
        For iRow = iCount To 0 Step -1
            ' Contacts are matched by "fname lname", the text shown in the selected list, so every
            ' contact with that full name is changed.
            Dim fullName As String = dv(iRow)("fname") & " " & dv(iRow)("lname")
            If uname = fullName Then
                'found it...now remove the group from the list
                Dim Groups As String = CStr(dv(iRow)("groups"))
                If Groups.IndexOf("|") = -1 Then
                    'Only a single group designated for this user,
                    If Groups = gName Then
                        dv(iRow)("groups") = ""
                        statusFlag = True
                    End If
                Else
                    ' The name is cut out by its position in the "|"-separated string, e.g.
                    ' removing B from "A|B|C" leaves "A|C", and from "B|C" leaves "C".
                    If Groups.StartsWith(gName & "|") Then
                        'removing the first group
                        Groups = Groups.Substring(gName.Length + 1)
                        dv(iRow)("groups") = Groups
                        statusFlag = True
                    ElseIf Groups.EndsWith("|" & gName) Then
                        'Removing the last group
                        Groups = Groups.Substring(0, Groups.Length - gName.Length - 1)
                        dv(iRow)("groups") = Groups
                        statusFlag = True
                    ElseIf Groups.IndexOf("|" & gName & "|") > -1 Then
                        'Removing the middle entry
                        Groups = Groups.Replace("|" & gName & "|", "|")
                        dv(iRow)("groups") = Groups
                        statusFlag = True
                    End If
                End If
            End If
        Next
        Return statusFlag
    End Function

    Private Sub cbCompany_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCompany.SelectedIndexChanged
        RefreshCompanyFilter()
    End Sub

    Private Sub RefreshCompanyFilter()
        Dim uCount As Integer = abds.Tables(0).Rows.Count  'Grab prefilter number of total users
        Dim cname As String = ""
        cname = CStr(cbCompany.SelectedItem)

        Dim dsTemp As DataSet = abds.Copy
        Dim dv As New DataView(dsTemp.Tables(0))
        dv.Sort = userSortItem

        ' "  " is the blank first entry of the company list; with it or "None", only the group's
        ' members are hidden.
        If cname = "None" Or cname = "  " Then
            'need to filter the contacts already added to the group from the list view.
            Dim sname(lbSelected.Items.Count) As String

            Dim ix As Integer
            For ix = 0 To lbSelected.Items.Count - 1
                sname(ix) = CStr(lbSelected.Items(ix))
            Next

            Dim dr As DataRowView
            For Each dr In dv
                Dim fullname As String = dr("fname") & " " & dr("lname")
                Dim foundFlag As Boolean = False
                Dim i As Integer
                For i = 0 To sname.Length - 1
                    If sname(i) = fullname Then
                        foundFlag = True
                    End If
                Next
                'remove any user that matches the list of users already added to the group
                If foundFlag = True Then
                    dr.Delete()
                End If

            Next
        Else
            ' The groups are wrapped in "|" so only a whole entry matches: a member of DevOps is
            ' not taken for a member of Ops. NOT LIKE on a NULL groups value does not match, so
            ' contacts with no groups are let in by the "is null" test.
            dv.RowFilter = "company = '" & cname.Replace("'", "''") & "' and (('|' + groups + '|') NOT LIKE '%|" & gName.Replace("'", "''") & "|%' or groups is null)"
        End If

        fgAvailContacts.DataSource = dv
        SetGroupUserGrid()  'function to setup grid titles, format and width
        ' Row 0 of the grid is the header, so 51 grid rows mean 50 contacts. uCount counts every
        ' contact, members included, giving text like "50 of 60".
        Dim iCount As Integer = fgAvailContacts.Rows.Count - 1
        If iCount = uCount Then
            lblContactCount.Text = uCount & " Contacts"
        Else
            lblContactCount.Text = iCount & " of " & uCount
        End If
    End Sub

    Private Sub SetupUserGrid()
        Dim uCount As Integer = abds.Tables(0).Rows.Count
        ' Long names drop to 10 point to fit the fixed 197-pixel group label.
        If gName.Length > 15 Then
            lblGName.Font = New Font("Microsoft Sans Serif", 10)
            lblAvail.Font = New Font("Microsoft Sans Serif", 10)
        End If
        lblGName.Text = gName  'set the group name at the top of the page

        ' Rows are deleted from a copy, so members are hidden from the grid only and abds keeps
        ' them.
        Dim dsTemp As DataSet = abds.Copy
        Dim dv As New DataView(dsTemp.Tables(0))
        dv.Sort = userSortItem

        'need to filter the contacts already added to the group from the list view.
        Dim sname(lbSelected.Items.Count) As String

        Dim ix As Integer
        For ix = 0 To lbSelected.Items.Count - 1
            sname(ix) = CStr(lbSelected.Items(ix))
        Next

        Dim dr As DataRowView
        For Each dr In dv
            Dim fullname As String = dr("fname") & " " & dr("lname")
            Dim foundFlag As Boolean = False
            Dim i As Integer
            For i = 0 To sname.Length - 1
                If sname(i) = fullname Then
                    foundFlag = True
                End If
            Next
            'remove any user that matches the list of users already added to the group
            If foundFlag = True Then
                dr.Delete()
            End If

        Next
        fgAvailContacts.DataSource = dv
        SetGroupUserGrid()  'function to setup grid titles, format and width
        Dim iCount As Integer = fgAvailContacts.Rows.Count - 1
        If iCount = uCount Then
            lblContactCount.Text = uCount & " Contacts"
        Else
            lblContactCount.Text = iCount & " of " & uCount
        End If
    End Sub

    Private Sub SetGroupUserGrid()
        'set the allowsorting property
        fgAvailContacts.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.Custom

        ' Column indices follow the column order of abds.Tables(0); a new or reordered column
        ' shifts these settings.
        fgAvailContacts.Cols(ABCOLS.Ignore).Visible = False
        fgAvailContacts.Cols(ABCOLS.FName).Width = 80
        fgAvailContacts.Cols(ABCOLS.LName).Width = 100
        fgAvailContacts.Cols(ABCOLS.Email).Width = 200
        fgAvailContacts.Cols(ABCOLS.Phone).Visible = False
        fgAvailContacts.Cols(ABCOLS.Company).Width = 140
        fgAvailContacts.Cols(ABCOLS.Comments).Visible = False
        fgAvailContacts(0, ABCOLS.FName) = "First Name"
        fgAvailContacts(0, ABCOLS.LName) = "Last Name"
        fgAvailContacts(0, ABCOLS.Email) = "Email Address"
        fgAvailContacts(0, ABCOLS.Company) = "Company"
        'Hiding these columns in preparation for AddressGrid build
        fgAvailContacts.Cols(ABCOLS.Groups).Visible = False
        fgAvailContacts.Cols(ABCOLS.GrpCount).Visible = False

        fgAvailContacts.AllowEditing = False
        fgAvailContacts.Refresh()

    End Sub

    Private Sub SetupSelectedList()
        ' This routine populates the selected contact list box from data currently
        ' in the opened ab file
        ' Clean up data and remove deleted groups at contacts level.

        ' Build a temporary copy of the ab file data in a dataview for processing.
        Dim tempDS As DataSet = abds.Copy
        Dim dv As New DataView(tempDS.Tables(0))
        Dim i As Integer = 0
        ' First, we start by filtering out any non group members, then we will clean up contacts
        ' with multiple groups and leave only the valid ones.
        ' We keep the full associated data records in a temp dataview to make this process work.
        dv.RowFilter = "groups LIKE '%" & gName.Replace("'", "''") & "%'"
        dv.Sort = userSortItem

        ' Rows are deleted from the copy only; a deleted row leaves the view and abds keeps it.
        For Each dr As DataRowView In dv
            Dim Groups As String = CStr(dr("groups"))
            Dim sArray() As String = Nothing
            Dim foundFlag As Boolean = False
            ' Splitting gives exact names, so a row found only because "group1" is inside
            ' "group10" fails this test.
            sArray = Groups.Split(CChar("|"))
            For i = 0 To sArray.Length - 1
                If sArray(i) = gName Then
                    foundFlag = True
                End If
            Next
            If foundFlag = False Then
                'We erroneously included a record with no selected group name.
                'Either a deleted group name, or a name that is imbeded;
                'like group1 located inside group10, remove the row
                dr.Delete()
            End If
        Next

        ' Now we are ready to populate the contact list with clean data.
        lbSelected.Items.Clear()
        Dim sName As String = ""

        For i = 0 To dv.Count - 1
            sName = dv(i)("fname") & " " & dv(i)("lname")
            lbSelected.Items.Add(sName)
        Next

        lblSelContacts.Text = "Selected Contacts: " & lbSelected.Items.Count
    End Sub

    Private Sub refreshCompanyList()
        'function to refresh the company list in the box
        cbCompany.Items.Clear()
        ' This blank entry is what RefreshCompanyFilter treats as no company filter.
        cbCompany.Items.Add("  ")

        'Open or reopen the company file
        Try
            companyds.Clear()
            ' The schema is read first so the table and its cname column exist even when the
            ' company file is absent; then the list holds only the blank entry.
            companyds.ReadXmlSchema(appPath & "\" & compSchemaFile)
            If New IO.FileInfo(appPath & "\" & compsFile).Exists Then
                companyds.ReadXml(appPath & "\" & compsFile)
            End If

            If companyds.Tables.Count > 0 Then
                If companyds.Tables(0).Rows.Count > 0 Then
                    Dim ix As Integer
                    For ix = 0 To companyds.Tables(0).Rows.Count - 1
                        cbCompany.Items.Add(companyds.Tables(0).Rows(ix)("cname"))  'The column name in datasource...
                    Next
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Analyst Data Exchange Address Book Startup Error")
        End Try
    End Sub

    Private Sub cmdFind_Click(sender As Object, e As EventArgs) Handles cmdFind.Click
        Dim sText As String = Trim(tbFind.Text)

        Dim uCount As Integer = abds.Tables(0).Rows.Count
        Dim dsTemp As DataSet = abds.Copy
        Dim dv As New DataView(dsTemp.Tables(0))
        dv.Sort = userSortItem


        'filter the contacts already added to the group from the list view.
        Dim sname(lbSelected.Items.Count) As String

        Dim ix As Integer
        For ix = 0 To lbSelected.Items.Count - 1
            sname(ix) = CStr(lbSelected.Items(ix))
        Next

        Dim dr As DataRowView
        For Each dr In dv
            Dim fullname As String = dr("fname") & " " & dr("lname")
            Dim foundFlag As Boolean = False
            Dim i As Integer
            For i = 0 To sname.Length - 1
                If sname(i) = fullname Then
                    foundFlag = True
                End If
            Next
            'remove any user that matches the list of users already added to the group
            If foundFlag = True Then
                dr.Delete()
            End If

        Next

        If sText <> "  " Then
            ' Quotes are doubled for the filter syntax, e.g. O'Neil becomes 'O''Neil'. An empty
            ' search gives LIKE '%%', which matches any non-null value.
            Dim sFilter As String = likeText(sText)
            dv.RowFilter = "(fname like '%" & sFilter & "%' or lname like '%" & sFilter & "%' or ename like '%" & sFilter & "%')"
        End If

        fgAvailContacts.DataSource = dv

        SetGroupUserGrid()  'function to setup grid titles, format and width
        Dim iCount As Integer = fgAvailContacts.Rows.Count - 1
        If iCount = uCount Then
            lblContactCount.Text = uCount & " Contacts"
        Else
            lblContactCount.Text = iCount & " of " & uCount
        End If
    End Sub
End Class
