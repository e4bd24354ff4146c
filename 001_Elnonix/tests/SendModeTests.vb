''' <summary>Send mode, where a calling program has the user pick recipients.</summary>
Public Class SendModeTests
    Implements IDisposable

    Private ReadOnly folder As String = NewBook({
        Contact("Ann", "Smith", "ann@x.com", "Acme", "Ops"),
        Contact("Bob", "Jones", "bob@y.com", "Acme", "Ops|HR"),
        Contact("Dee", "Wong", "dee@w.com", "Zed", "HR")}, {"HR", "Ops"}, {"Acme", "Zed"})
    ''' <summary>
    ''' Not ReadOnly, because each test opens the book in its own way.
    ''' </summary>
    Private book As frmMain

    Public Sub Dispose() Implements IDisposable.Dispose
        book.Dispose()
    End Sub

    <Fact>
    Public Sub PickedContactsGroupsAndCompaniesAreReturned()
        book = Open(folder, True, "a@x.com;bob@y.com")
        Assert.Equal({"a@x.com", "bob@y.com"}, book.lbSend.Items.Cast(Of String))
        Assert.Equal("2 Contact(s)", book.lblSendCount.Text)
        Assert.Equal("Exit", book.cmdCancel.Text)

        ' Adding a group hides the send list and switches to the Groups tab; OK takes the pick and
        ' brings the list back.
        book.cmdAddSendGroup.PerformClick()
        Assert.False(book.panSend.Visible)
        Assert.Same(book.tpgGroup, book.tabAddType.SelectedTab)
        book.lbGroupList.SelectedItem = "HR"
        book.cmdOK.PerformClick()
        Assert.True(book.panSend.Visible)
        ' HR adds only Dee, since Bob is already listed.
        Assert.Equal({"a@x.com", "bob@y.com", "dee@w.com"}, book.lbSend.Items.Cast(Of String))

        book.cmdAddSendContact.PerformClick()
        SelectRows(book.fgUsers, "ann@x.com", "bob@y.com")
        book.cmdOK.PerformClick()
        book.cmdAddSendCompany.PerformClick()
        book.lbCompany.SelectedItem = "Acme"
        book.cmdOK.PerformClick()
        ' Picking Ann and Bob, then Acme, adds only Ann, so no address is listed twice.
        Assert.Equal({"a@x.com", "bob@y.com", "dee@w.com", "ann@x.com"}, book.lbSend.Items.Cast(Of String))

        book.lbSend.SelectedItem = "a@x.com"
        book.cmdSendDelete.PerformClick()
        EditEntry("dee@w.com", "d2@w.com")
        EditEntry("ann@x.com", "not an address")
        book.cmdOK.PerformClick()
        Assert.True(book.isValid)
        ' The kept entries are joined with semicolons in list order.
        Assert.Equal("bob@y.com;d2@w.com;ann@x.com", book.addStr)
    End Sub

    ''' <summary>Selects the entry alone and changes it through Edit.</summary>
    Private Sub EditEntry(ByVal entry As String, ByVal text As String)
        book.lbSend.ClearSelected()
        book.lbSend.SelectedItem = entry
        Run(Sub() book.cmdEditSel.PerformClick(), Expect(Of frmTextInput)(Sub(t)
                                                                            t.tbTextInput.Text = text
                                                                            t.cmdOK.PerformClick()
                                                                        End Sub))
    End Sub

    ''' <summary>
    ''' Shown modally, as a calling program shows it, with Cancel clicked by the mouse: the pick view
    ''' goes back to the send list and the book stays open.
    ''' </summary>
    <Fact>
    Public Sub CancelInAPickViewReturnsToTheSendList()
        ' The book is set up as a calling program would set it and shown modally, so the click
        ' lands on a real modal window.
        book = New frmMain With {.addStr = "a@x.com", .setPath = folder, .setType = True}
        Dim afterCancel As Object() = Nothing
        ' Fires after the click has been handled, records the state, then clicks OK to close the
        ' book and end ShowDialog.
        Dim later As New Timer With {.Interval = 1500}
        AddHandler later.Tick, Sub()
                                   later.Stop()
                                   afterCancel = {book.Visible, book.panSend.Visible, book.cmdCancel.Text, book.lbSend.Items.Count}
                                   book.cmdOK.PerformClick()
                                   ' A pick view that the click missed takes this first OK; the second closes.
                                   If book.Visible Then book.cmdOK.PerformClick()
                               End Sub
        Run(Sub() book.ShowDialog(), Expect(Of frmMain)(
            Sub(f)
                f.cmdAddSendContact.PerformClick()
                SelectRows(f.fgUsers, "dee@w.com")
                Dim middle As Drawing.Point = f.cmdCancel.PointToScreen(New Drawing.Point(f.cmdCancel.Width \ 2, f.cmdCancel.Height \ 2))
                ' An external tool makes a real mouse click on the centre of Cancel, rather than
                ' calling PerformClick.
                Process.Start(New ProcessStartInfo("xdotool", String.Format("mousemove {0} {1} click 1", middle.X, middle.Y)) With {.UseShellExecute = False}).WaitForExit()
                later.Start()
            End Sub))
        later.Dispose()
        ' After Cancel the book is still shown, the send list is back with Exit on the button, and
        ' Dee was not added.
        Assert.Equal({True, True, "Exit", 1}, afterCancel)
        Assert.True(book.isValid)
        Assert.Equal("a@x.com", book.addStr)
    End Sub

    <Fact>
    Public Sub EmptyListIsRefusedAndExitReturnsNothing()
        book = Open(folder, True, "a@x.com")
        book.cmdClearSend.PerformClick()
        Assert.Equal("0 Contact(s)", book.lblSendCount.Text)
        ' OK with an empty list opens a message box, answered with OK, and the book stays open.
        Run(Sub() book.cmdOK.PerformClick(), Answer("OK"))
        Assert.Contains("No contacts have been selected.", Messages.Single())
        Assert.True(book.Visible)
        ' Exit then closes and disposes the book and marks the result as not valid.
        book.cmdCancel.PerformClick()
        Assert.False(book.isValid)
        Assert.True(book.IsDisposed)
    End Sub
End Class
