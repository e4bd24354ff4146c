' Shows an address book in a grid and lets the user build a list of email recipients. On load it
' fills the contact grid, the group list and the company list, and reads or creates an export
' directory setting. A caller sets addStr, setPath and setType before showing the form, then reads
' isValid and addStr once it closes. In send mode the OK button either adds grid rows to the send
' list, picked by selection, group or company, or finishes and returns the collected names. Shared
' values that live outside the form, such as appPath, flagSend, sendMode and abds, carry the state
' between these steps.
Imports System.IO
Imports Elnonix.ModGlobal
Imports C1.Win.C1FlexGrid
Imports System.Text.RegularExpressions

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Becomes True only when OK in select mode finds a non-empty send list, and is exposed through
    ''' isValid.
    ''' </summary>
    Private statValid As Boolean = False
    Private addReplace As Boolean = False
    Private curReplace As Boolean = False
    Private filterChange As Boolean = False
    Public ignoreChange As Boolean = False
    Public lastFilter As String = "None"
    Public lastSendButton As String = ""
    ''' <summary>
    ''' Holds the addresses passed in through addStr, and after a successful OK the result of
    ''' getSendName; dupCheck tests new names against it.
    ''' </summary>
    Private currentAdds As String = ""
    Private eNames() As String
    Private caCount As Integer = 0
    Private gpDS As New DataSet
    Private grpDS As New DataSet
    Private abFile As String = "contacts.xml"
    Private abSchemaFile As String = "contacts.xsd"
    Private abFilex As String = "addbook.xml"
    Private abFilex1 As String = "aborg.xml"
    Private abFilex2 As String = "abalt.xml"
    Private abSchemaFilex As String = "addbook.xsd"
    Private abCount As Integer = 0
    Private grpFile As String = "group.xml"
    Private grpxFile As String = "groupx.xml"
    Private gpSchemaFile As String = "gp.xsd"
    Private grpSchemaFile As String = "group.xsd"
    Private grpCount As Integer = 0
    Private userSortOrder As String = "Ascending"
    Private grpSortOrder As String = "Ascending"
    ''' <summary>
    ''' Used directly as the DataView sort expression, so it must name a column of the contacts
    ''' table.
    ''' </summary>
    Private userSortItem As String = "lname"
    Private grpSortItem As String = "gname"
    Public tabLastUsed As Integer = 0
    Public userSortIndex As Integer = 1
    Public grpSortIndex As Integer = 1
    Public curGName As String = ""
    Public curCName As String = ""

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the caller did not supply a path through setPath, files are read from the program's
        ' startup folder.
        If appPath.Length = 0 Then
            appPath = Application.StartupPath
        End If
        Dim fi As FileInfo
        Dim ds As DataSet
        Try
            ' The grid setup below reads abds.Tables(0), so a failure here ends the load with the
            ' grid, group and company lists left empty.
            refreshContacts()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Startup Error")
            Exit Sub
        End Try
        SetupUserGrid()
        refreshGroupList()
        refreshCompanyList()
        fi = New FileInfo(appPath & "\exportdir.xml")
        ds = New DataSet
        Try
            ' On first run the file is created with a single row holding appPath, so Rows(0) below
            ' exists in that case.
            If fi.Exists Then
                ds.ReadXml(appPath & "\exportdir.xml")
            Else
                Dim dt As New DataTable
                dt.TableName = "default"
                dt.Columns.Add("dir", System.Type.GetType("System.String"))
                ds.Tables.Add(dt)
                Dim dr As DataRow = ds.Tables(0).NewRow()
                dr("dir") = appPath
                ds.Tables(0).Rows.Add(dr)
                ds.AcceptChanges()
                ds.WriteXml(appPath & "\exportdir.xml")
            End If
            exportPath = CStr(ds.Tables(0).Rows(0)("dir"))
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
        End Try
        ' Set after loading, whatever the caller passed through chkReplace.
        addReplace = True
        ' In send mode any addresses passed in through addStr are shown in the send list with
        ' their count before the form enters select mode.
        If flagSend Then
            panSend.Location = New Point(9, 6)
            If currentAdds.Length > 0 Then
                addSendName(currentAdds)
                lblSendCount.Text = lbSend.Items.Count.ToString() & " Contact(s)"
            End If
            chgSendMode("select")
        End If
    End Sub

    ''' <summary>
    ''' Passes addresses into the form before it opens and carries the chosen addresses back out
    ''' after OK.
    ''' </summary>
    Public Property addStr() As String
        Get
            Return currentAdds
        End Get
        Set(ByVal value As String)
            currentAdds = value
        End Set
    End Property

    ''' <summary>
    ''' Read after the form closes to tell whether addStr holds a confirmed selection.
    ''' </summary>
    Public ReadOnly Property isValid() As Boolean
        Get
            Return statValid
        End Get
    End Property

    Public Property chkReplace() As Boolean
        Get
            Return addReplace
        End Get
        Set(ByVal value As Boolean)
            addReplace = value
        End Set
    End Property

    Public Property setPath() As String
        Get
            Return appPath
        End Get
        Set(ByVal value As String)
            appPath = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by flagSend, which switches the OK and Cancel buttons into send-list behaviour.
    ''' </summary>
    Public Property setType() As Boolean
        Get
            Return flagSend
        End Get
        Set(ByVal value As Boolean)
            flagSend = value
        End Set
    End Property

    ''' <summary>
    ''' Outside send mode OK simply closes with statValid False. In select mode it finishes the send
    ''' list, and in the contact, group or company modes it adds matching rows and goes back to
    ''' select mode.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        lastSendButton = "OK"
        If flagSend Then
            If sendMode = "select" Then
                currentAdds = getSendName()
                If currentAdds.Length = 0 Then
                    MsgBox("No contacts have been selected.  Please select one or more addresses or click on the Exit button.", MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
                    fgUsers.Focus()
                    Exit Sub
                End If
                statValid = True
                Me.Close()
                Exit Sub
            End If
            Dim i As Integer = 0
            Dim sendList As String = ""
            Select Case sendMode
                Case "contact"
                    For i = 0 To fgUsers.Rows.Count - 1
                        If fgUsers.Rows(i).Selected Then
                            Dim eName As String = CStr(fgUsers.Rows(i)("ename"))
                            ' Names already present in currentAdds are skipped, so they are not
                            ' added to the send list twice.
                            If Not dupCheck(eName, currentAdds) Then
                                sendList = sendList + (fgUsers.Rows(i)("ename") & ";")
                            End If
                        End If
                    Next
                    ' Removes the trailing separator so addSendName receives, for example, "a;b"
                    ' and not "a;b;".
                    If sendList.EndsWith(";") Then
                        sendList = sendList.Substring(0, sendList.Length - 1)
                    End If
                    If sendList.Length > 0 Then
                        addSendName(sendList)
                    End If
                    lblSendCount.Text = lbSend.Items.Count.ToString() & " Contact(s)"
                    ' Clearing the find box and pressing Find resets the grid's filter once the
                    ' selected rows have been added.
                    If tbFind.Text <> "" Then
                        tbFind.Text = ""
                        cmdFind.PerformClick()
                    End If
                Case "group"
                    For i = 0 To fgUsers.Rows.Count - 1
                        Dim inGroup As Boolean = False
                        Dim groups As String = ""
                        If Not IsDBNull(fgUsers.Rows(i)("groups")) Then
                            groups = CStr(fgUsers.Rows(i)("groups"))
                        End If
                        ' The groups field is a "|"-separated list, and only whole names match:
                        ' with "Sales|Ops", a curGName of "Ops" matches the EndsWith test, while
                        ' "Op" matches none of the tests.
                        If groups.Length > 0 Then
                            If groups.IndexOf("|") > -1 Then
                                If groups.StartsWith(curGName & "|") Then
                                    inGroup = True
                                ElseIf groups.EndsWith("|" & curGName) Then
                                    inGroup = True
                                ElseIf groups.IndexOf("|" & curGName & "|") > -1 Then
                                    inGroup = True
                                End If
                            ElseIf groups = curGName Then
                                inGroup = True
                            End If
                        End If
                        If inGroup Then
                            Dim eName As String = CStr(fgUsers.Rows(i)("ename"))
                            If Not dupCheck(eName, currentAdds) Then
                                sendList = sendList + (fgUsers.Rows(i)("ename") & ";")
                            End If
                        End If
                    Next
                    If sendList.EndsWith(";") Then
                        sendList = sendList.Substring(0, sendList.Length - 1)
                    End If
                    If sendList.Length > 0 Then
                        addSendName(sendList)
                    End If
                    lblSendCount.Text = lbSend.Items.Count.ToString() & " Contact(s)"
                Case "company"
                    For i = 0 To fgUsers.Rows.Count - 1
                        Dim company As String = ""
                        If Not IsDBNull(fgUsers.Rows(i)("company")) Then
                            company = CStr(fgUsers.Rows(i)("company"))
                        End If
                        ' Rows with a null or empty company are skipped, and the rest must equal
                        ' curCName exactly.
                        If company.Length > 0 AndAlso fgUsers.Rows(i)("company") = curCName Then
                            Dim eName As String = CStr(fgUsers.Rows(i)("ename"))
                            If Not dupCheck(eName, currentAdds) Then
                                sendList = sendList + (fgUsers.Rows(i)("ename") & ";")
                            End If
                        End If
                    Next
                    If sendList.EndsWith(";") Then
                        sendList = sendList.Substring(0, sendList.Length - 1)
                    End If
                    If sendList.Length > 0 Then
                        addSendName(sendList)
                    End If
                    lblSendCount.Text = lbSend.Items.Count.ToString() & " Contact(s)"
            End Select
            ' Whichever mode ran, the form returns to select mode, shows the send panel and
            ' relabels Cancel as Exit.
            sendMode = "select"
            panSend.Visible = True
            cmdCancel.Text = "Exit"
            Me.Text = "ADX Address Book - Send Mode"
            Exit Sub
        End If
        statValid = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Counts the ";"-separated entries: "a;b;c" gives 3, and an empty string still gives 1 because
    ''' Split returns one empty element.
    ''' </summary>
    Private Function countSendTos(ByVal addTos As String) As Integer
        Return addTos.Split(";"c).Length
    End Function

    ''' <summary>
    ''' The button's caption decides what it does: "Exit" closes the form with statValid False, and
    ''' any other caption leaves a sub-mode and returns to select mode.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        lastSendButton = cmdCancel.Text
        If cmdCancel.Text = "Exit" Then
            statValid = False
            Me.Close()
            Exit Sub
        End If
        chgSendMode("select")
    End Sub

    ''' <summary>
    ''' Row 0 is the header row, so the group counts are computed from row 1 on. For example, a
    ''' groups value of "Sales|Ops" gives 2 and an empty or null value gives 0.
    ''' </summary>
    Private Sub setUserGrid()
        fgUsers.AllowSorting = AllowSortingEnum.Default
        fgUsers.Cols(ABCOLS.Ignore).Visible = False
        fgUsers.Cols(ABCOLS.FName).Width = 80
        fgUsers.Cols(ABCOLS.LName).Width = 100
        fgUsers.Cols(ABCOLS.Email).Width = 200
        fgUsers.Cols(ABCOLS.Phone).Visible = False
        fgUsers.Cols(ABCOLS.Company).Width = 140
        fgUsers.Cols(ABCOLS.Comments).Visible = False
        fgUsers.Cols(ABCOLS.GrpCount).Width = 70
        fgUsers(0, ABCOLS.FName) = "First Name"
        fgUsers(0, ABCOLS.LName) = "Last Name"
        fgUsers(0, ABCOLS.Email) = "Email Address"
        fgUsers(0, ABCOLS.Company) = "Company"
        fgUsers(0, ABCOLS.GrpCount) = "Group Count"
        fgUsers.Cols(ABCOLS.GrpCount).AllowEditing = True
        Dim i As Integer
        For i = 1 To fgUsers.Rows.Count - 1
            Dim groups As String = ""
            If Not IsDBNull(fgUsers.Rows(i)(ABCOLS.Groups)) Then
                groups = CStr(fgUsers.Rows(i)(ABCOLS.Groups))
            End If
            Dim groupCount As Integer = 0
            If groups.Length > 0 Then
                groupCount = groups.Split("|"c).Count()
            End If
            fgUsers(i, ABCOLS.GrpCount) = groupCount
        Next
        ' The Groups column holds the raw group string. It is hidden only after the counts have
        ' been read from it.
        fgUsers.Cols(ABCOLS.Groups).Visible = False
        ' The whole grid is read-only even though GrpCount was opened for editing above.
        fgUsers.AllowEditing = False
        fgUsers.Refresh()
    End Sub

    ''' <summary>
    ''' The contact count comes from the whole table, and the grid is bound to a view sorted by
    ''' userSortItem, so display order does not follow table order.
    ''' </summary>
    Private Sub SetupUserGrid()
        Dim contactCount As Integer = abds.Tables(0).Rows.Count
        abCount = contactCount
        lblContactCount.Text = CStr(contactCount) & " Contacts"
        Dim dv As New DataView(abds.Tables(0))
        dv.Sort = userSortItem
        fgUsers.DataSource = dv
        setUserGrid()
    End Sub
End Class
