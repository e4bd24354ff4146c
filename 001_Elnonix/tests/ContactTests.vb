Imports System.IO
Imports System.Reflection

''' <summary>The contact jobs of the address book, through its main form.</summary>
Public Class ContactTests
    Implements IDisposable

    ''' <summary>
    ''' Bob's groups are stored as one pipe-separated string, so "A|B" means two groups and Ann's
    ''' "A" means one; Ann's company is Acme and Bob's is empty.
    ''' </summary>
    Private ReadOnly two As Object()() = {Contact("Ann", "Smith", "ann@x.com", "Acme", "A"), Contact("Bob", "Jones", "bob@y.com", "", "A|B")}
    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test opens its own form
    ''' here and Dispose closes it afterwards.
    ''' </summary>
    Private book As frmMain

    Public Sub Dispose() Implements IDisposable.Dispose
        If book IsNot Nothing Then book.Dispose()
    End Sub

    <Fact>
    Public Sub OpenBookShowsContactsAndFilters()
        Dim folder As String = NewBook(two, {"A", "B"}, {"Acme"})
        book = Open(folder)
        ' The grid lists contacts in the reverse of their saved order, so Bob, the second saved
        ' contact, comes first.
        Assert.Equal({"bob@y.com", "ann@x.com"}, Shown(book.fgUsers))
        Assert.Equal("2 Contacts", book.lblContactCount.Text)
        ' Grid row 0 is the header row, and column 3 holds the email.
        Assert.Equal("Email Address", book.fgUsers(0, 3))
        ' Row 1 is the first contact, Bob, and column 8 holds his group count: "A|B" splits into
        ' two groups, giving 2.
        Assert.Equal(2, CInt(book.fgUsers(1, 8)))
        ' Each filter list starts with " No Filter", with a leading space, followed by the groups
        ' or companies in the book.
        Assert.Equal({" No Filter", "A", "B"}, book.cbGroups.Items.Cast(Of String))
        Assert.Equal({" No Filter", "Acme"}, book.cbCompany.Items.Cast(Of String))
        ' Opening a book writes exportdir.xml, even before any export has run.
        Assert.True(File.Exists(Path.Combine(folder, "exportdir.xml")))
    End Sub

    <Fact>
    Public Sub OpenBookWithoutFilesWritesThemFromTheSchemas()
        ' With no contact files present, opening writes empty contact and company tables, and the
        ' book shows zero contacts.
        Dim folder As String = NewBook(Nothing)
        book = Open(folder)
        Assert.Equal("0 Contacts", book.lblContactCount.Text)
        Assert.Equal(0, Saved(folder).Rows.Count)
        Assert.Equal(0, Saved(folder, "company").Rows.Count)
    End Sub

    <Fact>
    Public Sub OldBookIsMergedAtStart()
        ' The new book already holds Ann, so the old book's Ann is a duplicate; Eve has no email
        ' and Dee has no last name.
        Dim folder As String = NewBook({Contact("Ann", "Smith", "ann@x.com")})
        File.WriteAllText(Path.Combine(folder, "addbook.xml"),
            "<contacts><contact><fname>Ann</fname><lname>Smith</lname><ename>ann@x.com</ename></contact>" &
            "<contact><fname>Eve</fname><lname>Ray</lname></contact>" &
            "<contact><fname>Carl</fname><lname>Black</lname><ename>carl@z.com</ename></contact>" &
            "<contact><fname>Dee</fname><ename>dee@z.com</ename></contact></contacts>")
        ' A group row with no email defines the group Team, and each row with an email puts that
        ' contact into Team.
        File.WriteAllText(Path.Combine(folder, "group.xml"),
            "<groups><group><gname>Team</gname></group><group><ename>carl@z.com</ename><gname>Team</gname></group><group><ename>ann@x.com</ename><gname>Team</gname></group></groups>")
        ' Exactly one message box is expected, listing the skipped contacts, and Answer("OK")
        ' dismisses it.
        book = Open(folder, Answer("OK"))
        Assert.Contains("were not imported", Messages.Single())
        Assert.Contains("dee@z.com", Messages.Single())
        Assert.Contains("FName: Eve LName: Ray", Messages.Single())
        Assert.Equal({"carl@z.com", "ann@x.com"}, Shown(book.fgUsers))
        ' Carl, added by the merge, and Ann, who already existed, both get the Team group from
        ' group.xml.
        Assert.Equal("Team", SavedContact(folder, "carl@z.com")("groups"))
        Assert.Equal("Team", SavedContact(folder, "ann@x.com")("groups"))
        ' grpcount follows groups: "Team" is a single group, so each count is 1.
        Assert.Equal({1, 1}, {SavedContact(folder, "carl@z.com")("grpcount"), SavedContact(folder, "ann@x.com")("grpcount")})
        Assert.Equal({"Team"}, Saved(folder, "groups").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("gname"))))
        ' After the merge, addbook.xml and group.xml are gone and aborg.xml and grporg.xml exist
        ' in their place.
        Assert.Equal({"aborg.xml", "grporg.xml"}, {"aborg.xml", "grporg.xml", "addbook.xml", "group.xml"}.Where(Function(n) File.Exists(Path.Combine(folder, n))))
    End Sub

    <Fact>
    Public Sub OldBookIntoAnEmptyBookKeepsOnlyCompleteContacts()
        Dim folder As String = NewBook(Nothing)
        ' An aborg.xml already exists here, so the test also checks where the old book goes when
        ' that name is taken.
        File.WriteAllText(Path.Combine(folder, "aborg.xml"), "<contacts />")
        File.WriteAllText(Path.Combine(folder, "addbook.xml"),
            "<contacts><contact><fname>Carl</fname><lname>Black</lname><ename>carl@z.com</ename></contact>" &
            "<contact><fname>Dee</fname><ename>dee@z.com</ename></contact>" &
            "<contact><fname>Eve</fname><lname>Ray</lname><ename>eve@z.com</ename></contact></contacts>")
        book = Open(folder, Answer("OK"))
        ' A missing field shows as empty, which leaves two spaces before "Email:".
        Assert.Contains("FName: Dee LName:  Email: dee@z.com", Messages.Single())
        Assert.Equal({"carl@z.com", "eve@z.com"}, Saved(folder).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ename"))))
        Assert.Equal("2 Contacts", book.lblContactCount.Text)
        ' With aborg.xml taken, the old book ends up as abalt.xml, and addbook.xml is removed.
        Assert.True(File.Exists(Path.Combine(folder, "abalt.xml")))
        Assert.False(File.Exists(Path.Combine(folder, "addbook.xml")))
    End Sub

    <Fact>
    Public Sub NewContactIsSaved()
        Dim folder As String = NewBook(two)
        book = Open(folder)
        ' Clicking Add opens the contact dialog, and Filled fills it in and presses OK.
        Run(Sub() book.cmdAdd.PerformClick(), Filled("Cy", "Doe", "cy@d.com"))
        Assert.Equal("Cy", SavedContact(folder, "cy@d.com")("fname"))
        ' The new contact is listed first and the count goes from 2 to 3.
        Assert.Equal({"cy@d.com", "bob@y.com", "ann@x.com"}, Shown(book.fgUsers))
        Assert.Equal("3 Contacts", book.lblContactCount.Text)
    End Sub

    ''' <summary>The email is the key: a new contact with a known email updates that contact.</summary>
    <Fact>
    Public Sub NewContactWithKnownEmailUpdatesIt()
        Dim folder As String = NewBook(two)
        book = Open(folder)
        Run(Sub() book.cmdAdd.PerformClick(), Filled("Annie", "Smith", "ann@x.com"))
        Assert.Equal(2, Saved(folder).Rows.Count)
        Assert.Equal("Annie", SavedContact(folder, "ann@x.com")("fname"))
    End Sub

    <Fact>
    Public Sub ContactDialogRefusesEmptyNameAndBadEmail()
        Dim folder As String = NewBook(two)
        book = Open(folder)
        Run(Sub() book.cmdAdd.PerformClick(),
            Expect(Of frmUser)(
                Sub(u)
                    ' First press: the last name is empty, which raises the first message.
                    u.tbFName.Text = "Cy"
                    u.tbEName.Text = "cy@d.com"
                    u.cmdOK.PerformClick()
                    ' Second press: the last name is now filled, but the email contains a space,
                    ' which raises the second message.
                    u.tbLName.Text = "Doe"
                    u.tbEName.Text = "cy d@d.com"
                    u.cmdOK.PerformClick()
                    ' Cancel closes the dialog without saving, so the book still holds two
                    ' contacts.
                    u.cmdCancel.PerformClick()
                End Sub),
            Answer("OK"), Answer("OK"))
        Assert.EndsWith("Please enter a last name.", Messages(0))
        Assert.EndsWith("The email name provided is not a valid email address.", Messages(1))
        Assert.Equal(2, Saved(folder).Rows.Count)
    End Sub

    <Fact>
    Public Sub EditContactSavesTheChanges()
        Dim folder As String = NewBook(two)
        book = Open(folder)
        Dim shownEmail As String = ""
        SelectRows(book.fgUsers, "ann@x.com")
        Run(Sub() book.cmdEdit.PerformClick(), Expect(Of frmUser)(
            Sub(u)
                ' The email is captured to prove the dialog opened on the selected contact.
                shownEmail = u.tbEName.Text
                u.tbPhone.Text = "555"
                u.cmdOK.PerformClick()
            End Sub))
        Assert.Equal("ann@x.com", shownEmail)
        Assert.Equal("555", SavedContact(folder, "ann@x.com")("phone"))
        ' A double-click on a row opens the same dialog.
        Dim inner As DataGridView = book.fgUsers.Controls.OfType(Of DataGridView).Single()
        ' The FlexGrid holds a DataGridView whose double-click handler is protected, so reflection
        ' raises it; the inner rows have no header row, so the FlexGrid row is reduced by one.
        Run(Sub() GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(inner, {New DataGridViewCellEventArgs(0, book.fgUsers.Row - 1)}),
            Expect(Of frmUser)(Sub(u)
                                   shownEmail = u.tbEName.Text
                                   u.cmdCancel.PerformClick()
                               End Sub))
        Assert.Equal("ann@x.com", shownEmail)
    End Sub

    <Fact>
    Public Sub RemoveContactsDropsTheSelectedRows()
        Dim folder As String = NewBook({Contact("Ann", "Smith", "ann@x.com"), Contact("Bob", "Jones", "bob@y.com"), Contact("Carl", "Black", "carl@z.com")})
        book = Open(folder)
        SelectRows(book.fgUsers, "ann@x.com", "carl@z.com")
        ' Remove asks for confirmation, and answering Yes deletes both selected contacts from the
        ' grid and from the saved file.
        Run(Sub() book.cmdDrop.PerformClick(), Answer("Yes"))
        Assert.Equal({"bob@y.com"}, Shown(book.fgUsers))
        Assert.Equal({"bob@y.com"}, Saved(folder).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ename"))))
    End Sub

    <Fact>
    Public Sub FindFiltersByNameOrEmail()
        book = Open(NewBook(two))
        ' "jon" matches Bob's last name "Jones" despite the difference in case; the label then
        ' reads "shown of total".
        book.tbFind.Text = "jon"
        book.cmdFind.PerformClick()
        Assert.Equal({"bob@y.com"}, Shown(book.fgUsers))
        Assert.Equal("1 of 2", book.lblContactCount.Text)
        book.tbFind.Text = "x.com"
        book.cmdFind.PerformClick()
        Assert.Equal({"ann@x.com"}, Shown(book.fgUsers))
        ' Characters that are special in filter patterns must be searched without an error, and
        ' here they match no contact.
        book.tbFind.Text = "*["
        book.cmdFind.PerformClick()
        Assert.Equal("0 of 2", book.lblContactCount.Text)
    End Sub

    <Fact>
    Public Sub GroupAndCompanyFilters()
        book = Open(NewBook(two, {"A", "B"}, {"Acme"}))
        ' Choosing group B keeps only contacts whose groups include B, which is Bob's "A|B".
        book.cbGroups.SelectedItem = "B"
        Assert.Equal({"bob@y.com"}, Shown(book.fgUsers))
        Assert.Equal("1 of 2", book.lblContactCount.Text)
        ' Choosing a company clears the group choice, so only one filter applies at a time and
        ' Ann, at Acme, is shown.
        book.cbCompany.SelectedItem = "Acme"
        Assert.Equal({"ann@x.com"}, Shown(book.fgUsers))
        Assert.Equal(-1, book.cbGroups.SelectedIndex)
        ' " No Filter" restores every contact and the plain "2 Contacts" label.
        book.cbCompany.SelectedItem = " No Filter"
        Assert.Equal({"bob@y.com", "ann@x.com"}, Shown(book.fgUsers))
        Assert.Equal("2 Contacts", book.lblContactCount.Text)
    End Sub

    <Fact>
    Public Sub HeaderClickSortsAndSetsTheMenu()
        book = Open(NewBook({Contact("Ann", "Smith", "ann@x.com", "Acme"), Contact("Bob", "Jones", "bob@y.com", "Zed")}))
        ' The first click sorts by company ascending (Acme, then Zed); the second reverses it,
        ' putting Bob first.
        ClickHeader(book.fgUsers, ABCOLS.Company)
        ClickHeader(book.fgUsers, ABCOLS.Company)
        Assert.Equal({"bob@y.com", "ann@x.com"}, Shown(book.fgUsers))
        ' While sorted by company, the company menu item is disabled and the group item's text
        ' says it is not available.
        Assert.False(book.tsmCompany.Enabled)
        Assert.Equal("Assign group (not available with sort)", book.tsmGroup.Text)
        ClickHeader(book.fgUsers, ABCOLS.FName)
        Assert.Equal({"ann@x.com", "bob@y.com"}, Shown(book.fgUsers))
        Assert.True(book.tsmGroup.Enabled)
    End Sub

    <Fact>
    Public Sub ContextMenuAssignsCompanyAndGroup()
        Dim folder As String = NewBook(two, {"A", "B"}, {"Acme", "Zed"})
        book = Open(folder)
        SelectRows(book.fgUsers, "ann@x.com", "bob@y.com")
        ' Both selected contacts are assigned company Zed through the company picker.
        Run(Sub() book.tsmCompany.PerformClick(), Expect(Of frmSelCompany)(
            Sub(c)
                c.lbCompany.SelectedItem = "Zed"
                c.cmdOK.PerformClick()
            End Sub))
        ' Group B is added to each contact's existing groups: Ann's "A" becomes "A|B" with count
        ' 2, and Bob, already "A|B", gets no duplicate.
        Run(Sub() book.tsmGroup.PerformClick(), Expect(Of frmSelGroups)(
            Sub(g)
                g.lbGroups.SelectedItem = "B"
                g.cmdOK.PerformClick()
            End Sub))
        Assert.Equal("Zed", SavedContact(folder, "ann@x.com")("company"))
        Assert.Equal("Zed", SavedContact(folder, "bob@y.com")("company"))
        Assert.Equal("A|B", SavedContact(folder, "ann@x.com")("groups"))
        Assert.Equal(2, SavedContact(folder, "ann@x.com")("grpcount"))
        Assert.Equal("A|B", SavedContact(folder, "bob@y.com")("groups"))
    End Sub

    <Fact>
    Public Sub ExportWritesOneLinePerGroupAndKeepsThePath()
        ' Ann's company contains a comma to test CSV quoting; two(1) is Bob, who is in groups A
        ' and B.
        Dim folder As String = NewBook({Contact("Ann", "Smith", "ann@x.com", "Acme, Inc", "A"), two(1)})
        book = Open(folder)
        Dim csv As String = Path.Combine(folder, "out.csv")
        Run(Sub() book.cmdExportAll.PerformClick(), ChooseFile(csv))
        ' Each contact gives one line per group, so Bob gives two lines; lines follow the grid
        ' order, and "Acme, Inc" is quoted.
        Assert.Equal({"First Name, Last Name, Email, Group, Company, Comments", "Bob,Jones,bob@y.com,A,,", "Bob,Jones,bob@y.com,B,,", "Ann,Smith,ann@x.com,A,""Acme, Inc"","}, File.ReadAllLines(csv))
        ' The export folder is remembered in exportdir.xml.
        Assert.Contains("<dir>" & folder & "</dir>", File.ReadAllText(Path.Combine(folder, "exportdir.xml")))
    End Sub

    <Fact>
    Public Sub ImportAddsAndUpdatesContacts()
        Dim folder As String = NewBook(two.Append(Contact("Cid", "Ray", "cid@r.com")).ToArray(), {"A", "B"}, {"Acme"})
        book = Open(folder)
        Dim csv As String = Path.Combine(folder, "in.csv")
        ' Cy is new with groups "Team; A"; Ann gains group C; Eve's row stops after the email;
        ' Dan's email is invalid; and Cid, who had no groups, gets Ops.
        File.WriteAllLines(csv, {"First Name,Last Name,Email,Company,Groups", "Cy,Doe,cy@d.com,NewCo,""Team; A""", "Ann,Smith,ann@x.com,Acme,C", "Eve,Short,eve@s.com", "Dan,Bad,dan.at.d.com,,", "Cid,Ray,cid@r.com,,Ops"})
        Run(Sub() book.cmdImport.PerformClick(), ChooseFile(csv), Answer("OK"))
        ' Dan is rejected and the other four rows are processed, giving 4 of 5.
        Assert.EndsWith("The file imported successfully with 4 of 5 contacts processed.", Messages.Single())
        Assert.Equal("Short", SavedContact(folder, "eve@s.com")("lname"))
        Dim cy As DataRow = SavedContact(folder, "cy@d.com")
        ' The "; " separators in the file become "|" in the stored groups.
        Assert.Equal({"Cy", "NewCo", "Team|A"}, {cy("fname"), cy("company"), cy("groups")})
        ' Imported groups are added to existing ones rather than replacing them: Ann's A plus C
        ' gives "A|C".
        Assert.Equal("A|C", SavedContact(folder, "ann@x.com")("groups"))
        Assert.Equal("Ops", SavedContact(folder, "cid@r.com")("groups"))
        ' New groups are appended in the order they are first met in the file: Team, C, then Ops.
        Assert.Equal({"A", "B", "Team", "C", "Ops"}, Saved(folder, "groups").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("gname"))))
        Assert.Equal({"Acme", "NewCo"}, Saved(folder, "company").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("cname"))))
        Assert.True(File.Exists(Path.Combine(folder, "lastimport.xml")))
        Assert.Contains("cy@d.com", Shown(book.fgUsers))
    End Sub

    <Fact>
    Public Sub ImportOfABadFileShowsWhyAndChangesNothing()
        Dim folder As String = NewBook(two)
        book = Open(folder)
        Dim csv As String = Path.Combine(folder, "bad.csv")
        ' The file has no Email column, so the import stops with a message and the book stays at
        ' two contacts.
        File.WriteAllLines(csv, {"First Name,Last Name,Phone", "Cy,Doe,555"})
        Run(Sub() book.cmdImport.PerformClick(), ChooseFile(csv), Answer("OK"))
        Assert.EndsWith("Email column not found", Messages.Single())
        Assert.Equal(2, Saved(folder).Rows.Count)
    End Sub

    ''' <summary>The contact dialog, filled in and confirmed.</summary>
    Private Function Filled(ByVal fname As String, ByVal lname As String, ByVal email As String) As Ui.Dialog
        ' The fields are filled and OK is pressed, so the dialog's checks run as they do for a
        ' user.
        Return Expect(Of frmUser)(Sub(u)
                                      u.tbFName.Text = fname
                                      u.tbLName.Text = lname
                                      u.tbEName.Text = email
                                      u.cmdOK.PerformClick()
                                  End Sub)
    End Function

    Private Sub ClickHeader(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As Integer)
        ' Header clicks are raised on the DataGridView inside the FlexGrid, because its handler is
        ' protected.
        Dim inner As DataGridView = grid.Controls.OfType(Of DataGridView).Single()
        ' The ABCOLS value is reduced by one to index the inner grid's columns, and row -1 refers
        ' to the column header.
        GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(inner,
            {New DataGridViewCellMouseEventArgs(col - 1, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))})
    End Sub
End Class
