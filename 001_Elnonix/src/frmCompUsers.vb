' Lets the user assign contacts from the address-book dataset to the single company held in cName.
' The grid on one side shows contacts with no company and the list on the other shows contacts
' whose company equals cName, each as "first last" text. Adding sets company on the selected grid
' rows, and dropping clears it on rows matching a listed name. After either change both views are
' rebuilt through SetupUserGrid and then SetupSelectedList, and the dataset is written to the
' contacts file under appPath.
Option Explicit On

Imports C1.Win.C1FlexGrid

Public Class frmCompUsers
    Dim userSortOrder As String = "Ascending"
    ''' <summary>
    ''' Used as the Sort expression of every DataView built here, so grid, list and search results
    ''' are all ordered by this column.
    ''' </summary>
    Dim userSortItem As String = "lname"
    Dim cName As String = ""
    Dim abFile As String = "contacts.xml"
    Dim compsFile As String = "company.xml"
    Dim compSchemaFile As String = "company.xsd"

    Private Sub frmCompUsers_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetupUserGrid()
        SetupSelectedList()


    End Sub
    ''' <summary>
    ''' Load filters both views by cName, so the caller should set this before the form is shown.
    ''' </summary>
    Friend Property getCName As String
        Get
            Return cName
        End Get
        Set(value As String)
            cName = value
        End Set
    End Property
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Close()
    End Sub

    Private Sub cmdAddContact_Click(sender As Object, e As EventArgs) Handles cmdAddContact.Click

        If fgAvailContacts.Rows.Selected.Count = 0 Then
            MsgBox("Please select from the list of available contacts.", MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
        Else
            ' The grid is bound to a view of the dataset table, so setting company here changes
            ' the contact that is then saved.
            For Each row As Row In fgAvailContacts.Rows.Selected
                row("company") = cName
            Next
            SetupUserGrid()
            SetupSelectedList()
            ' SetupUserGrid replaced any search filter with the plain unassigned filter, so an
            ' active search is run again to restore it.
            If tbFind.Text.Length > 0 Then cmdFind.PerformClick()
            abds.WriteXml(appPath + "\" + abFile)
        End If


    End Sub

    Private Sub cmdDropContact_Click(sender As Object, e As EventArgs) Handles cmdDropContact.Click

        If lbSelected.SelectedItems.Count = 0 Then
            MsgBox("Please select from the list of " + cName + " contacts.", MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
        Else
            Dim dropped As Boolean = False
            Dim i As Integer = 0
            ' Several contacts can share one displayed name, so one selected name may clear more
            ' than one row.
            For i = 0 To lbSelected.SelectedItems.Count - 1
                Dim uname As String = lbSelected.SelectedItems(i)
                Dim changeMade As Boolean = dropThisUser(uname)
                abds.AcceptChanges()
                If changeMade Then dropped = True ' we have complex situations of multiple matching names
            Next
            ' The file is rewritten only when at least one contact actually lost its company.
            If dropped Then
                abds.AcceptChanges()
                abds.WriteXml(appPath + "\" + abFile)
            End If
            SetupUserGrid()
            SetupSelectedList()

        End If
    End Sub

    ''' <summary>
    ''' Returns True once any contact of this company with the given full name has had its company
    ''' cleared to an empty string.
    ''' </summary>
    Private Function dropThisUser(ByVal uname As String) As Boolean
        dropThisUser = False

        Dim contactView As DataView = New DataView(abds.Tables(0))
        ' Doubling single quotes keeps the filter literal valid, so a company named O'Neil is
        ' written as 'O''Neil'.
        contactView.RowFilter = "company = '" + Replace(cName, "'", "''") + "'"
        contactView.Sort = userSortItem
        Dim i As Integer = 0
        Dim maxData As Integer = contactView.Count - 1
        For i = 0 To maxData
            If i <= maxData Then
                ' Built the same way as the SetupSelectedList entries, so every contact with the same
                ' full name in this company matches.
                Dim confirmName As String = contactView(i)("fname") & " " & contactView(i)("lname")
                If uname = confirmName Then
                    If (CStr(contactView(i)("company"))) = cName Then
                        contactView(i)("company") = ""
                        dropThisUser = True
                    End If

                    ' Clearing company drops the row out of the filtered view, so the view
                    ' shrinks. The For limit is fixed when the loop starts, so maxData is lowered
                    ' and checked above to keep the index inside the view.
                    If dropThisUser Then maxData -= 1
                End If
            End If
        Next

    End Function


    ''' <summary>
    ''' The grid lists only contacts whose company is empty or null, that is, contacts not yet
    ''' assigned to any company.
    ''' </summary>
    Private Sub SetupUserGrid()
        lblCName.Text = cName

        Dim contactView As DataView = New DataView(abds.Tables(0))

        contactView.Sort = userSortItem

        fgAvailContacts.DataSource = contactView

        contactView.RowFilter = "company = '' or company is null"

        SetGroupUserGrid()
    End Sub

    ''' <summary>
    ''' Called after each rebinding of the grid, from SetupUserGrid and from cmdFind, so the column
    ''' layout and group counts match the current view.
    ''' </summary>
    Private Sub SetGroupUserGrid()

        fgAvailContacts.AllowSorting = AllowSortingEnum.SingleColumn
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


        ' Row 0 is the header row, so data rows run from 1 to Rows.Count - 1.
        Dim rcount As Integer = fgAvailContacts.Rows.Count - 1
        ' GrpCount is opened only long enough to write the counts, then editing is turned off
        ' below.
        fgAvailContacts.Cols(ABCOLS.GrpCount).AllowEditing = True
        Dim i As Integer
        For i = 1 To rcount
            Dim groups As String = ""
            If Not IsDBNull(fgAvailContacts.Rows(i)(ABCOLS.Groups)) Then groups = fgAvailContacts.Rows(i)(ABCOLS.Groups)
            Dim groupCount As Integer = 0
            If groups.Length > 0 Then
                ' Groups holds names separated by "|", so "a|b|c" gives 3, and empty or null text
                ' gives 0.
                groupCount = groups.Split("|").Count
            End If
            fgAvailContacts(i, ABCOLS.GrpCount) = groupCount
        Next i
        ' After the loop i is rcount + 1, so i - 1 is the number of data rows; with none the loop
        ' is skipped and the label reads "0 Contacts".
        lblCompanyContactCount.Text = CStr(i - 1) + " Contacts"
        fgAvailContacts.Cols(ABCOLS.Groups).Visible = False ' Hide the list of groups
        fgAvailContacts.Cols(ABCOLS.GrpCount).Visible = False
        fgAvailContacts.AllowEditing = False
        fgAvailContacts.Refresh()
    End Sub


    Private Sub SetupSelectedList()
        Dim contactView As DataView = New DataView(abds.Tables(0))
        ' Names longer than 15 characters switch both labels to a 10-point font; nothing here
        ' restores the larger size.
        If cName.Length > 15 Then
            lblCName.Font = New Font("Microsoft Sans Serif", 10)
            lblAvail.Font = New Font("Microsoft Sans Serif", 10)
        End If
        contactView.RowFilter = "company = '" + Replace(cName, "'", "''") + "'"
        contactView.Sort = userSortItem
        lbSelected.Items.Clear()
        Dim i As Integer = 0
        Dim uname As String = ""
        For i = 0 To contactView.Count - 1
            ' This "fname lname" text is the only key the drop handler gets back to find the
            ' matching rows.
            uname = contactView(i)("fname") & " " & contactView(i)("lname")
            lbSelected.Items.Add(uname)
        Next
        lblSelContacts.Text = "Selected Contacts: " & lbSelected.Items.Count
    End Sub

    ''' <summary>
    ''' Searches only unassigned contacts, matching the text anywhere inside fname, lname or ename.
    ''' </summary>
    Private Sub cmdFind_Click(sender As Object, e As EventArgs) Handles cmdFind.Click

        Dim searchArg As String = Trim(tbFind.Text)

        ' count0 counts every contact in the table, assigned or not, so 4 matches among 50
        ' contacts shows "4 of 50".
        Dim count0 As Integer = abds.Tables(0).Rows.Count
        Dim contactView As DataView = New DataView(abds.Tables(0))
        contactView.Sort = userSortItem
        If Not searchArg = "  " Then
            Dim safeArg As String = likeText(searchArg)
            contactView.RowFilter = "(fname like '%" + safeArg + "%' or lname like '%" + safeArg + "%' or ename like '%" + safeArg + "%') and (company = '' or company is null)"
        End If

        fgAvailContacts.DataSource = contactView
        SetGroupUserGrid()

        Dim rowCount As Integer = fgAvailContacts.Rows.Count - 1
        ' The two counts are equal only when every row of the table is shown in the grid.
        If rowCount = count0 Then
            lblCompanyContactCount.Text = CStr(count0) + " Contacts"
        Else
            lblCompanyContactCount.Text = CStr(rowCount) + " of " + CStr(count0)
        End If
    End Sub
End Class
