Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the address book on a folder the test writes, as ADXchkin opens it, and answers the
''' dialogs a step opens, in order, through their own controls.
''' </summary>
Friend Module Ui
    Friend Class Dialog
        Friend Match As Func(Of Form, Boolean)
        Friend Act As Action(Of Form)
    End Class

    ''' <summary>The "title: text" of each message box the last step answered, in order.</summary>
    Friend ReadOnly Messages As New List(Of String)

    Friend Function Expect(Of T As Form)(ByVal act As Action(Of T)) As Dialog
        Return New Dialog With {.Match = Function(f) TypeOf f Is T, .Act = Sub(f) act(DirectCast(f, T))}
    End Function

    ''' <summary>A message box: its text is kept in Messages and the button is clicked.</summary>
    Friend Function Answer(ByVal button As String) As Dialog
        Return New Dialog With {
            .Match = Function(f) f.GetType().Name = "MessageBoxForm",
            .Act = Sub(f)
                       Messages.Add(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                       ClickButton(f, button)
                   End Sub}
    End Function

    ''' <summary>A file dialog: the path goes into its File name box and Save or Open is clicked.</summary>
    Friend Function ChooseFile(ByVal path As String) As Dialog
        Return New Dialog With {
            .Match = Function(f) f.GetType().Name = "DialogForm",
            .Act = Sub(f)
                       Dim label As Control = f.Controls.Cast(Of Control).First(Function(c) c.Text = "File name:")
                       f.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType() Is GetType(ComboBox)).OrderBy(Function(c) Math.Abs(c.Top - label.Top)).First().Text = path
                       ClickButton(f, If(f.Text = "Open", "Open", "Save"))
                   End Sub}
    End Function

    Friend Sub ClickButton(ByVal f As Control, ByVal text As String)
        f.Controls.OfType(Of Button).First(Function(b) b.Text = text).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs the step; each dialog it opens must be the next one given, which answers it. A dialog
    ''' that is not expected is closed and fails the test.
    ''' </summary>
    Friend Sub Run(ByVal [step] As Action, ParamArray ByVal dialogs() As Dialog)
        Messages.Clear()
        Dim pending As New Queue(Of Dialog)(dialogs)
        Dim known As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim handled As New HashSet(Of Form)
        Dim unexpected As New List(Of String)
        Dim since As DateTime = DateTime.Now
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso Not known.Contains(f) AndAlso Not handled.Contains(f))
                If top Is Nothing Then since = DateTime.Now : Exit Sub
                If pending.Count > 0 AndAlso pending.Peek().Match(top) Then
                    handled.Add(top)
                    Dim d As Dialog = pending.Dequeue()
                    top.BeginInvoke(Sub()
                                        Try
                                            d.Act(top)
                                        Catch ex As Exception
                                            unexpected.Add(ex.Message)
                                            top.Close()
                                        End Try
                                    End Sub)
                    since = DateTime.Now
                ElseIf (DateTime.Now - since).TotalSeconds > 10 Then
                    unexpected.Add(top.GetType().Name & " '" & top.Text & "'")
                    handled.Add(top)
                    top.Close()
                End If
            End Sub
        timer.Start()
        Try
            [step]()
            Application.DoEvents()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Assert.Empty(unexpected)
        Assert.Empty(pending)
    End Sub

    ''' <summary>A contact row in the column order of contacts.xsd.</summary>
    Friend Function Contact(ByVal fname As String, ByVal lname As String, ByVal email As String, Optional ByVal company As String = "", Optional ByVal groups As String = "") As Object()
        Return {fname, lname, email, "", company, "", groups, If(groups = "", 0, groups.Split("|"c).Length)}
    End Function

    ''' <summary>A new folder with the three schemas, contacts.xml and, when given, groups.xml and company.xml.</summary>
    Friend Function NewBook(ByVal contacts As Object()(), Optional ByVal groups As String() = Nothing, Optional ByVal companies As String() = Nothing) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "book" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        For Each xsd As String In {"contacts.xsd", "groups.xsd", "company.xsd"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, xsd), Path.Combine(folder, xsd))
        Next
        If contacts IsNot Nothing Then WriteTable(folder, "contacts", contacts)
        If groups IsNot Nothing Then WriteTable(folder, "groups", groups.Select(Function(g) New Object() {g}).ToArray())
        If companies IsNot Nothing Then WriteTable(folder, "company", companies.Select(Function(c) New Object() {c}).ToArray())
        Return folder
    End Function

    Private Sub WriteTable(ByVal folder As String, ByVal name As String, ByVal rows As Object()())
        Dim ds As New DataSet
        ds.ReadXmlSchema(Path.Combine(folder, name & ".xsd"))
        For Each r As Object() In rows
            ds.Tables(0).Rows.Add(r)
        Next
        ds.WriteXml(Path.Combine(folder, name & ".xml"))
    End Sub

    ''' <summary>The rows of contacts.xml, groups.xml or company.xml as saved.</summary>
    Friend Function Saved(ByVal folder As String, Optional ByVal name As String = "contacts") As DataTable
        Dim ds As New DataSet
        ds.ReadXmlSchema(Path.Combine(folder, name & ".xsd"))
        ds.ReadXml(Path.Combine(folder, If(name = "company", "company", name) & ".xml"))
        Return ds.Tables(0)
    End Function

    Friend Function SavedContact(ByVal folder As String, ByVal email As String) As DataRow
        Return Saved(folder).Rows.Cast(Of DataRow).Single(Function(r) CStr(r("ename")) = email)
    End Function

    ''' <summary>Opens the book on the folder, in edit mode or in send mode with addStr preset.</summary>
    Friend Function Open(ByVal folder As String, ParamArray ByVal dialogs() As Dialog) As frmMain
        Return Open(folder, False, "", dialogs)
    End Function

    Friend Function Open(ByVal folder As String, ByVal send As Boolean, ByVal addStr As String, ParamArray ByVal dialogs() As Dialog) As frmMain
        Dim f As New frmMain
        f.addStr = addStr
        f.setPath = folder
        f.setType = send
        Run(Sub() f.Show(), dialogs)
        Return f
    End Function

    ''' <summary>The emails a grid shows, top to bottom.</summary>
    Friend Function Shown(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid) As String()
        Return Enumerable.Range(1, grid.Rows.Count - 1).Select(Function(i) CStr(grid(i, "ename"))).ToArray()
    End Function

    ''' <summary>Selects the rows of these emails, as a click and Ctrl-clicks would.</summary>
    Friend Sub SelectRows(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal ParamArray emails() As String)
        Dim rows = Enumerable.Range(1, grid.Rows.Count - 1).Where(Function(i) emails.Contains(CStr(grid(i, "ename")))).ToList()
        grid.Row = rows(0)
        For i As Integer = 1 To grid.Rows.Count - 1
            grid.Rows(i).Selected = rows.Contains(i)
        Next
    End Sub
End Module
