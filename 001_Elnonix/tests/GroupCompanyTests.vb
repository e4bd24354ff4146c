Imports System.IO

''' <summary>The Groups and Company tabs, their dialogs, and the contact dialog's own pickers.</summary>
Public Class GroupCompanyTests
    Implements IDisposable

    ''' <summary>
    ''' Four contacts whose group lists hold Ops alone, first, in the middle and last, so renames
    ''' and removals are checked at each position. Carl has no company, so company pickers and
    ''' exports meet an empty field. Contact also stores each list's entry count, which is two for
    ''' Bob's Ops|HR.
    ''' </summary>
    Private ReadOnly folder As String = NewBook({
        Contact("Ann", "Smith", "ann@x.com", "Acme", "Ops"),
        Contact("Bob", "Jones", "bob@y.com", "Acme", "Ops|HR"),
        Contact("Carl", "Black", "carl@z.com", "", "Sales|Ops|HR"),
        Contact("Dee", "Wong", "dee@w.com", "Zed", "Sales|Ops")}, {"HR", "Ops", "Sales"}, {"Acme", "Zed"})
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test works on its own
    ''' freshly written folder and its own open book, and Dispose closes that book afterwards.
    ''' </summary>
    Private ReadOnly book As frmMain = Open(folder)

    Public Sub Dispose() Implements IDisposable.Dispose
        book.Dispose()
    End Sub

    ''' <summary>
    ''' Reads the groups field back from contacts.xml on disk, so assertions check what the book
    ''' saved rather than what a form shows.
    ''' </summary>
    Private Function Groups(ByVal email As String) As String
        Return CStr(SavedContact(folder, email)("groups"))
    End Function

    ''' <summary>
    ''' Yields one column of a saved table in file row order; tests compare whole sequences, so this
    ''' order is part of what they check.
    ''' </summary>
    Private Function Names(ByVal table As String, ByVal column As String) As IEnumerable(Of String)
        Return Saved(folder, table).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(column)))
    End Function

    ''' <summary>
    ''' Answers the one-line name dialog that the add and rename buttons open by typing the name and
    ''' clicking OK.
    ''' </summary>
    Private Function NewName(ByVal text As String) As Ui.Dialog
        Return Expect(Of frmNewEdit)(Sub(d)
                                         d.tbText.Text = text
                                         d.cmdOK.PerformClick()
                                     End Sub)
    End Function

    <Fact>
    Public Sub GroupsTabListsGroupsAndMembersAndAddsAGroup()
        book.tabAddType.SelectedTab = book.tpgGroup
        Assert.Equal({"HR", "Ops", "Sales"}, book.lbGroupList.Items.Cast(Of String))
        Assert.Equal("3 Groups", book.lblGroupCount.Text)
        ' With no group picked, HR, first in the list, is expected to be shown. Its members are
        ' Bob (Ops|HR) and Carl (Sales|Ops|HR), listed Carl first.
        Assert.Equal({"carl@z.com", "bob@y.com"}, Shown(book.fgGroupUsers))
        Assert.Equal("2 Contacts in HR", book.lblGroupContactCount.Text)
        Run(Sub() book.cmdAddGroup.PerformClick(), NewName("New"))
        ' The new group is expected at the end of groups.xml, after the three rows written at
        ' setup.
        Assert.Equal({"HR", "Ops", "Sales", "New"}, Names("groups", "gname"))
        Assert.Equal("4 Groups", book.lblGroupCount.Text)
    End Sub

    <Fact>
    Public Sub RenameGroupRenamesItFirstMiddleAndLastInEveryContact()
        book.tabAddType.SelectedTab = book.tpgGroup
        book.lbGroupList.SelectedItem = "Ops"
        Run(Sub() book.cmdEditGName.PerformClick(), NewName("Team"))
        ' Ops is renamed at every position: alone for Ann, first for Bob, middle for Carl and last
        ' for Dee. The other names keep their order.
        Assert.Equal({"Team", "Team|HR", "Sales|Team|HR", "Sales|Team"}, {Groups("ann@x.com"), Groups("bob@y.com"), Groups("carl@z.com"), Groups("dee@w.com")})
        ' The renamed row keeps its place, second, in groups.xml.
        Assert.Equal({"HR", "Team", "Sales"}, Names("groups", "gname"))
        ' The grid then shows Team, which holds all four contacts; the sort is there because only
        ' membership is checked here, not order.
        Assert.Equal({"ann@x.com", "bob@y.com", "carl@z.com", "dee@w.com"}, Shown(book.fgGroupUsers).OrderBy(Function(e) e))
    End Sub

    <Fact>
    Public Sub RemoveGroupTakesItOutOfEveryContact()
        book.tabAddType.SelectedTab = book.tpgGroup
        book.lbGroupList.SelectedItem = "Ops"
        ' Removing a group raises a confirmation message box, which is answered with OK.
        Run(Sub() book.cmdDropGroup.PerformClick(), Answer("OK"))
        ' Ann held only Ops, so her list becomes empty. Elsewhere Ops leaves together with one
        ' separator, turning Carl's Sales|Ops|HR into Sales|HR.
        Assert.Equal({"", "HR", "Sales|HR", "Sales"}, {Groups("ann@x.com"), Groups("bob@y.com"), Groups("carl@z.com"), Groups("dee@w.com")})
        Assert.Equal({"HR", "Sales"}, Names("groups", "gname"))
        Assert.Equal("2 Groups", book.lblGroupCount.Text)
    End Sub

    <Fact>
    Public Sub EditGroupAddsAndRemovesMembers()
        book.tabAddType.SelectedTab = book.tpgGroup
        ' No group is picked, so the dialog opens on HR, as the captured member names show.
        Dim selected, found, atZed As String() : selected = Nothing : found = Nothing : atZed = Nothing
        Run(Sub() book.cmdEditGroup.PerformClick(), Expect(Of frmGrpUsers)(
            Sub(g)
                selected = g.lbSelected.Items.Cast(Of String).ToArray()
                ' The find runs over the contacts not yet in HR, Ann and Dee; smi matches only Ann
                ' Smith.
                g.tbFind.Text = "smi"
                g.cmdFind.PerformClick()
                found = Shown(g.fgAvailContacts)
                ' Picking Zed narrows the available contacts to Dee, the only contact at that
                ' company.
                g.cbCompany.SelectedItem = "Zed"
                atZed = Shown(g.fgAvailContacts)
                ' The blank entry clears the company filter, so Ann is listed again and can be
                ' selected.
                g.cbCompany.SelectedItem = "  "
                SelectRows(g.fgAvailContacts, "ann@x.com")
                g.cmdAddContact.PerformClick()
                g.lbSelected.SelectedItem = "Bob Jones"
                g.cmdDropContact.PerformClick()
                g.cmdOK.PerformClick()
            End Sub))
        Assert.Equal({"Carl Black", "Bob Jones"}, selected)
        Assert.Equal({"ann@x.com"}, found)
        Assert.Equal({"dee@w.com"}, atZed)
        ' Ann's Ops stays first and HR is appended after it; Bob loses HR together with its
        ' separator.
        Assert.Equal("Ops|HR", Groups("ann@x.com"))
        Assert.Equal("Ops", Groups("bob@y.com"))
        ' Carl stays, and Ann, added last, follows him.
        Assert.Equal({"carl@z.com", "ann@x.com"}, Shown(book.fgGroupUsers))
    End Sub

    <Fact>
    Public Sub ExportGroupWritesItsMembers()
        book.tabAddType.SelectedTab = book.tpgGroup
        Dim csv As String = Path.Combine(folder, "hr.csv")
        Run(Sub() book.cmdExportGroup.PerformClick(), ChooseFile(csv))
        ' The first line is the group name, then one line per member with full name, email and
        ' company. Carl has no company, so his line ends in an empty field.
        Assert.Equal({"HR", "Carl Black,carl@z.com,", "Bob Jones,bob@y.com,Acme"}, File.ReadAllLines(csv))
    End Sub

    <Fact>
    Public Sub CompanyTabListsAddsRenamesAndRemoves()
        book.tabAddType.SelectedTab = book.tpgCompany
        Assert.Equal("2 Company Names", book.lblCompanyCount.Text)
        ' Acme, the first of the two companies, is shown without a pick: Bob, then Ann.
        Assert.Equal({"bob@y.com", "ann@x.com"}, Shown(book.fgCompanies))
        Assert.Equal("2 Contacts in Acme", book.lblCompanyContactCount.Text)
        Run(Sub() book.cmdAddCompany.PerformClick(), NewName("Beta"))
        Assert.Equal({"Acme", "Zed", "Beta"}, Names("company", "cname"))
        book.lbCompany.SelectedItem = "Acme"
        ' The rename reaches the company field of each Acme contact, not just the company list.
        Run(Sub() book.cmdEditCName.PerformClick(), NewName("Acme Inc"))
        Assert.Equal("Acme Inc", SavedContact(folder, "bob@y.com")("company"))
        Assert.Equal("Acme Inc", SavedContact(folder, "ann@x.com")("company"))
        book.lbCompany.SelectedItem = "Zed"
        ' Dropping Zed blanks the company of Dee, its only member, and removes its row.
        Run(Sub() book.cmdDropCompany.PerformClick(), Answer("OK"))
        Assert.Equal("", SavedContact(folder, "dee@w.com")("company"))
        Assert.Equal({"Acme Inc", "Beta"}, Names("company", "cname"))
    End Sub

    <Fact>
    Public Sub EditCompanyAssignsAndDropsContactsAndExports()
        book.tabAddType.SelectedTab = book.tpgCompany
        Dim available, wild, found As String() : available = Nothing : wild = Nothing : found = Nothing
        Run(Sub() book.cmdEditCompany.PerformClick(), Expect(Of frmCompUsers)(
            Sub(c)
                ' Only Carl, who has no company, is offered; Dee belongs to Zed and is not.
                available = Shown(c.fgAvailContacts)
                SelectRows(c.fgAvailContacts, "carl@z.com")
                c.cmdAddContact.PerformClick()
                c.lbSelected.SelectedItem = "Bob Jones"
                ' Dropping Bob makes him available again, which the jon search below relies on.
                c.cmdDropContact.PerformClick()
                ' The characters * and [ carry meaning in LIKE patterns. The test expects them to
                ' match nothing and not to raise an error.
                c.tbFind.Text = "*["
                c.cmdFind.PerformClick()
                wild = Shown(c.fgAvailContacts)
                c.tbFind.Text = "jon"
                c.cmdFind.PerformClick()
                found = Shown(c.fgAvailContacts)
                c.cmdOK.PerformClick()
            End Sub))
        Assert.Equal({"carl@z.com"}, available)
        Assert.Empty(wild)
        Assert.Equal({"bob@y.com"}, found)
        Assert.Equal("Acme", SavedContact(folder, "carl@z.com")("company"))
        Assert.Equal("", SavedContact(folder, "bob@y.com")("company"))
        ' Passing through no selection makes picking Acme a real change of selection before the
        ' export.
        book.lbCompany.SelectedIndex = -1
        book.lbCompany.SelectedItem = "Acme"
        Dim csv As String = Path.Combine(folder, "acme.csv")
        Run(Sub() book.cmdExportCompany.PerformClick(), ChooseFile(csv))
        ' Company exports carry name and email only. Carl, added in the dialog, comes before Ann,
        ' and Bob is gone.
        Assert.Equal({"Acme", "Carl Black,carl@z.com", "Ann Smith,ann@x.com"}, File.ReadAllLines(csv))
    End Sub

    <Fact>
    Public Sub ContactDialogPicksCompanyAndGroupsAndExportsThem()
        Dim csv As String = Path.Combine(folder, "ann.csv")
        SelectRows(book.fgUsers, "ann@x.com")
        ' Four dialogs are answered in the order they appear: first the contact dialog, then the
        ' company picker, the group picker and the save dialog that its buttons open one after
        ' another.
        Run(Sub() book.cmdEdit.PerformClick(),
            Expect(Of frmUser)(Sub(u)
                                   u.cmdEditCompany.PerformClick()
                                   u.cmdEditGroups.PerformClick()
                                   u.cmdExportGroups.PerformClick()
                                   u.cmdOK.PerformClick()
                               End Sub),
            Expect(Of frmSelCompany)(Sub(c)
                                         c.tbCName.Text = "NewCo"
                                         ' Adding the typed name creates NewCo in company.xml and
                                         ' in the picker's list, where it is then chosen.
                                         c.cmdAddCompany.PerformClick()
                                         c.lbCompany.SelectedItem = "NewCo"
                                         c.cmdOK.PerformClick()
                                     End Sub),
            Expect(Of frmUserGrps)(Sub(g)
                                       g.lbGroups.SelectedItem = "HR"
                                       ' HR joins Ann's groups from the list, and Z is created by
                                       ' name and joins too, giving HR|Ops|Z.
                                       g.cmdAddGrp.PerformClick()
                                       g.tbGName.Text = "Z"
                                       g.cmdNewGroup.PerformClick()
                                       g.cmdOK.PerformClick()
                                   End Sub),
            ChooseFile(csv))
        Assert.Equal("NewCo", SavedContact(folder, "ann@x.com")("company"))
        Assert.Equal("HR|Ops|Z", Groups("ann@x.com"))
        Assert.Contains("NewCo", Names("company", "cname"))
        Assert.Contains("Z", Names("groups", "gname"))
        ' The groups export writes the contact's full name, then one group per line.
        Assert.Equal({"Ann Smith", "HR", "Ops", "Z"}, File.ReadAllLines(csv))
    End Sub

    ''' <summary>Ops stands inside DevOps and Sales inside PreSales: each job changes only the whole entry.</summary>
    <Fact>
    Public Sub GroupNamesInsideOtherNamesAreLeftAlone()
        ' Each short group name sits inside a longer one, Ops in DevOps and Sales in PreSales, so
        ' any match on part of an entry would change the wrong group.
        Dim nested As String = NewBook({
            Contact("Ann", "Smith", "ann@x.com", "", "Ops|DevOps|Sales"),
            Contact("Bob", "Jones", "bob@y.com", "", "Sales|PreSales|Ops"),
            Contact("Cid", "Ray", "cid@r.com", "", "Ops|DevOps"),
            Contact("Dee", "Wong", "dee@w.com", "Zed", "DevOps|Sales")}, {"Sales", "PreSales", "Ops", "DevOps"}, {"Zed"})
        ' A second book on its own folder, closed at End Using; the class's own book stays open
        ' beside it.
        Using other As frmMain = Open(nested)
            Dim available, afterDrop, atZed, found As String() : available = Nothing : afterDrop = Nothing : atZed = Nothing : found = Nothing
            SelectRows(other.fgUsers, "dee@w.com")
            Run(Sub() other.cmdEdit.PerformClick(),
                Expect(Of frmUser)(Sub(u)
                                       u.cmdEditGroups.PerformClick()
                                       ' The contact dialog is cancelled, so only the picker's
                                       ' list is checked, not Dee's groups.
                                       u.cmdCancel.PerformClick()
                                   End Sub),
                Expect(Of frmUserGrps)(Sub(g)
                                           available = g.lbGroups.Items.Cast(Of String).ToArray()
                                           g.cmdOK.PerformClick()
                                       End Sub))
            ' Dee has DevOps|Sales, so Ops and PreSales are still offered even though their names
            ' sit inside hers.
            Assert.Equal({"Ops", "PreSales"}, available)

            other.tabAddType.SelectedTab = other.tpgGroup
            other.lbGroupList.SelectedItem = "Ops"
            Run(Sub() other.cmdEditGroup.PerformClick(), Expect(Of frmGrpUsers)(
                Sub(g)
                    g.lbSelected.SelectedItem = "Ann Smith"
                    ' Dropping Ann from Ops must leave her DevOps entry in place.
                    g.cmdDropContact.PerformClick()
                    afterDrop = Shown(g.fgAvailContacts)
                    g.cbCompany.SelectedItem = "Zed"
                    atZed = Shown(g.fgAvailContacts)
                    ' The [ character on its own also carries meaning in LIKE patterns and is
                    ' expected to match nothing.
                    g.tbFind.Text = "["
                    g.cmdFind.PerformClick()
                    found = Shown(g.fgAvailContacts)
                    g.cmdOK.PerformClick()
                End Sub))
            Assert.Equal("DevOps|Sales", SavedContact(nested, "ann@x.com")("groups"))
            Assert.Contains("ann@x.com", afterDrop)
            Assert.Equal({"dee@w.com"}, atZed)
            Assert.Empty(found)

            other.lbGroupList.SelectedItem = "Ops"
            Run(Sub() other.cmdEditGName.PerformClick(), NewName("Staff"))
            other.lbGroupList.SelectedItem = "Sales"
            Run(Sub() other.cmdDropGroup.PerformClick(), Answer("OK"))
            ' Traced through both steps: Ann's DevOps|Sales loses Sales. Bob's Sales|PreSales|Ops
            ' becomes PreSales|Staff. Cid's Ops|DevOps becomes Staff|DevOps. Dee's DevOps|Sales
            ' becomes DevOps.
            Assert.Equal({"DevOps", "PreSales|Staff", "Staff|DevOps", "DevOps"},
                         {"ann@x.com", "bob@y.com", "cid@r.com", "dee@w.com"}.Select(Function(e) CStr(SavedContact(nested, e)("groups"))))
        End Using
    End Sub
End Class
