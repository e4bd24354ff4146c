Imports System.ComponentModel
Imports Elnonix.modGlobal

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one CSV line per contact per group, in the grid's current sort order, then hands the
    ''' text to getFile to save.
    ''' </summary>
    Private Sub cmdExportAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportAll.Click

        Dim strUsers As String = "First Name, Last Name, Email, Group, Company, Comments" + vbCrLf

        Dim dvSource As DataView = New DataView(abds.Tables(0))
        ' The export follows the same sort the user picked for the grid, so row order in the file
        ' matches the screen.
        dvSource.Sort = userSortItem

        For Each dRowView As DataRowView In dvSource
            Dim grpList As String = ""
            If Not IsDBNull(dRowView("groups")) Then
                grpList = dRowView("groups")
            End If
            ' Groups are stored as one "|"-separated string, so a value without "|" holds zero or
            ' one group and yields a single line.
            If grpList.IndexOf("|") = -1 Then
                'Adds one line for a contact in no more than one group
                strUsers += csvField(dRowView("fname")) & "," & csvField(dRowView("lname")) & "," & csvField(dRowView("ename")) & "," & csvField(dRowView("groups")) & "," & csvField(dRowView("company")) & "," & csvField(dRowView("comments")) & vbCrLf
            Else
                ' For example, groups "Sales|Staff" gives two lines for the same contact, one with
                ' Sales and one with Staff.
                Dim aryGroups() As String = grpList.Split("|")
                Dim ixcnt As Integer
                For ixcnt = 0 To aryGroups.Length - 1
                    'Adds one line for each group of the contact
                    strUsers += csvField(dRowView("fname")) & "," & csvField(dRowView("lname")) & "," & csvField(dRowView("ename")) & "," & csvField(aryGroups(ixcnt)) & "," & csvField(dRowView("company")) & "," & csvField(dRowView("comments")) & vbCrLf
                Next
            End If
        Next

        Call getFile(strUsers)

    End Sub

    ''' <summary>
    ''' A value holding a comma is put in quotes so it stays one field; the import reads such a
    ''' field back whole. DBNull gives "".
    ''' </summary>
    Private Function csvField(ByVal value As Object) As String
        Dim text As String = value.ToString()
        If text.IndexOf(",") > -1 Then text = ControlChars.Quote & text & ControlChars.Quote
        Return text
    End Function

    Private Sub tsmCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCompany.Click
        'frmSelCompany is a dialog that allows the user to select a company from the list
        '******************************************************************************************************

        Dim gc As New frmSelCompany
        gc.getCName = ""
        gc.lblCName.Visible = False
        gc.tbCName.Visible = False
        gc.cmdAddCompany.Visible = False
        gc.ShowDialog()

        If gc.getChgd Then
            'If clicked select on the frmSelCompany form
            'The selected contacts is/are updated with the company name
            ignoreChange = True

            Dim strCoName As String = gc.getCName()
            Dim ixcnt As Integer = 0

            ' The view is sorted on this column, so each company edit can reorder rows and move
            ' the selection; the selected contacts' rows are captured before any row is changed.
            If userSortItem = "company" Then
                'when sort by company is used, the selected contacts are remembered first
                Dim sSelected As New List(Of DataRow)
                For ixcnt = 1 To fgUsers.Rows.Count - 1
                    If fgUsers.Rows(ixcnt).Selected Then
                        sSelected.Add(CType(fgUsers.DataSource, DataView)(ixcnt - 1).Row)
                    End If
                Next
                For Each selRow As DataRow In sSelected
                    selRow("company") = strCoName
                Next
            Else
                ' Row 0 is the grid's header row and is never updated here.
                For ixcnt = fgUsers.Rows.Count - 1 To 1 Step -1
                    'when sort by company is not used, the selected rows are updated from the last one up
                    If fgUsers.Rows(ixcnt).Selected Then
                        fgUsers.Rows(ixcnt)("company") = strCoName
                    End If
                Next
            End If

            ' The whole dataset is committed and rewritten to the address book file after every
            ' change.
            abds.AcceptChanges()
            abds.WriteXml(appPath + "\" + abFile)

            ignoreChange = False
        End If

    End Sub

    ''' <summary>
    ''' Adds each chosen group to every selected contact, skipping groups the contact already has,
    ''' then saves the address book.
    ''' </summary>
    Private Sub tsmGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmGroup.Click
        'frmSelGroups is a dialog that allows the user to select groups from the list
        '******************************************************************************************************

        Dim gc As New frmSelGroups
        gc.getGNames = ""
        gc.ShowDialog()

        If gc.getChgd Then

            'If clicked select on the frmSelGroups form
            'selected contact(s) get added to the selected group. If already in the group, ignore.
            Dim aryGroups As String = gc.getGNames
            Dim aryAdds() As String = Nothing
            aryAdds = aryGroups.Split("|")
            Dim ixrow As Integer = 0
            Dim ixcnt As Integer = 0

            For ixcnt = 0 To aryAdds.Length - 1
                Dim currentGrp As String = aryAdds(ixcnt)
                For ixrow = 0 To fgUsers.Rows.Count - 1
                    If (fgUsers.Rows(ixrow).Selected) Then
                        Dim currentGroups As String = ""
                        If Not IsDBNull(fgUsers.Rows(ixrow)("groups")) Then
                            currentGroups = fgUsers.Rows(ixrow)("groups")
                        End If
                        Dim foundit As Boolean = False
                        ' The checks below match whole "|"-bounded names only, so with
                        ' "Sales|Staff" adding "Sales" is found, while adding "Sal" is not.
                        If currentGroups.IndexOf("|") = -1 Then
                            If Not IsDBNull(fgUsers.Rows(ixrow)("groups")) Then
                                If (fgUsers.Rows(ixrow)("groups") = currentGrp) Then
                                    foundit = True
                                End If
                            End If
                        ElseIf currentGroups.StartsWith(currentGrp + "|") Then
                            foundit = True
                        ElseIf currentGroups.EndsWith("|" + currentGrp) Then
                            foundit = True
                        ElseIf currentGroups.IndexOf("|" + currentGrp + "|") > -1 Then
                            foundit = True
                        End If

                        If Not foundit Then
                            ' An empty or null groups value takes the name alone, so the stored
                            ' string never starts with "|".
                            If currentGroups.Length = 0 Then
                                fgUsers.Rows(ixrow)("groups") = currentGrp
                            Else
                                fgUsers.Rows(ixrow)("groups") += "|" + currentGrp
                            End If
                        End If
                        Dim testAry() As String = CStr(fgUsers.Rows(ixrow)("groups")).Split("|")
                        ' grpcount is the number of "|"-separated entries, for example 3 for
                        ' "A|B|C".
                        fgUsers.Rows(ixrow)("grpcount") = testAry.Length
                    End If
                Next
            Next

            abds.AcceptChanges()
            abds.WriteXml(appPath + "\" + abFile)

        End If

    End Sub

    ''' <summary>
    ''' Shows only the tab page for the requested mode and hides the send panel, except in "select"
    ''' mode.
    ''' </summary>
    Private Sub chgSendMode(ByVal newMode As String)
        'when this sub is called from an Send button it changes the display
        'and variables to the requested adding method
        '****************************************************************

        tpgUser.Parent = tabAddType
        tpgCompany.Parent = tabAddType
        tpgGroup.Parent = tabAddType
        ' Reset on every call; only "select" mode shows "Exit".
        cmdCancel.Text = "Cancel"

        Select Case newMode
            Case "select"
                'used when only sendmode is changed
                sendMode = "select"
                panSend.Visible = True
                Me.Text = "OBDELIX Address Book - Send Mode"
                cmdCancel.Text = "Exit"
            Case "contact"
                'when the Send Contacts button is clicked
                'the panSend input screen is hidden and only the contacts tab is shown
                sendMode = "contact"
                panSend.Visible = False
                tabAddType.SelectedTab = tpgUser
                tpgCompany.Parent = Nothing
                tpgGroup.Parent = Nothing
                Me.Text = "OBDELIX Address Book - Select Contacts"
            Case "group"
                'when the Send Groups button is clicked
                'the panSend input screen is hidden and only the groups tab is shown
                sendMode = "group"
                panSend.Visible = False
                tabAddType.SelectedTab = tpgGroup
                tpgUser.Parent = Nothing
                tpgCompany.Parent = Nothing
                Me.Text = "OBDELIX Address Book - Select Group"
            Case "company"
                'when the Send Company button is clicked
                'the panSend input screen is hidden and only the company tab is shown
                '***************************************************************
                sendMode = "company"
                panSend.Visible = False
                tabAddType.SelectedTab = tpgCompany
                tpgUser.Parent = Nothing
                tpgGroup.Parent = Nothing
                Me.Text = "OBDELIX Address Book - Select Company"
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only for an exact, case-sensitive match against one whole entry; an empty list
    ''' always gives False.
    ''' </summary>
    Private Function dupCheck(ByVal email As String, ByVal curAdds As String) As Boolean
        'Checks whether the email is already in the semicolon separated list
        'A name may be repeated in the send list, this is not allowed
        '************************************************************************************

        Dim chkCnt As Boolean = False

        If curAdds.Length > 0 Then
            If curAdds.IndexOf(";") > -1 Then
                Dim lookAdds() As String = curAdds.Split(";")
                For ixcnt As Integer = 0 To lookAdds.Length - 1
                    If lookAdds(ixcnt) = email Then
                        chkCnt = True
                        Exit For
                    End If
                Next
            ElseIf email = curAdds Then
                chkCnt = True
            End If
        End If

        Return chkCnt

    End Function

    Private Sub cmdClearSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearSend.Click
        'As expected, button clears the listbox and send field
        '*****************************************************

        lastSendButton = "clear"
        lbSend.Items.Clear()
        ' The address string is cleared along with the list box so the two stay empty together.
        currentAdds = ""
        lblSendCount.Text = lbSend.Items.Count.ToString + " Contact(s)"

    End Sub

    Private Sub cmdAddSendContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSendContact.Click
        'Changes "global" mode to Send Contacts and
        'switches the module to using the SendContact Process
        '***************************************************

        lastSendButton = "contact"
        chgSendMode("contact")
    End Sub

    Private Sub cmdAddSendGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSendGroup.Click
        'Changes "global" mode to Send Groups and
        'switches the module to using the SendGroups Process
        '***************************************************
        lastSendButton = "group"
        chgSendMode("group")
    End Sub

    Private Sub cmdAddSendCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSendCompany.Click
        'Changes "global" mode to Send Company and
        'switches the module to using the SendCompany Process
        '***************************************************
        lastSendButton = "company"
        chgSendMode("company")
    End Sub

    Private Sub cmdFind_Click(sender As Object, e As EventArgs) Handles cmdFind.Click
        Dim findName As String = Trim(tbFind.Text)
        ' Total row count before filtering, used for the "x of y" label.
        Dim ixStart As Integer = abds.Tables(0).Rows.Count

        Dim dvSource As DataView = New DataView(abds.Tables(0))
        dvSource.Sort = userSortItem
        If findName <> "" Then
            ' Single quotes are doubled so the search text stays inside the RowFilter string
            ' literal.
            Dim filterName As String = likeText(findName)
            dvSource.RowFilter = "fname like '%" + filterName + "%' or lname like '%" + filterName + "%' or ename like '%" + filterName + "%'"
        End If

        fgUsers.DataSource = dvSource
        Call setUserGrid()

        ' The grid's row count includes its header row, hence the minus one. For example, 50
        ' contacts with 7 matches shows "7 of 50".
        Dim ixEnd As Integer = fgUsers.Rows.Count - 1
        If ixEnd = ixStart Then
            lblContactCount.Text = ixStart & " Contacts"
        Else
            lblContactCount.Text = ixEnd & " of " & ixStart
        End If

        cbGroups.Text = ""
        cbCompany.Text = ""

    End Sub

    ''' <summary>
    ''' Asks for a target file and writes the text to it; cancelling the dialog leaves FileName
    ''' empty and nothing is written.
    ''' </summary>
    Sub getFile(ByVal strOutput As String)
        'text export is for comma delimited file import to an existing or new email account
        '**********************************************************************************

        If exportPath.Length = 0 Then
            sfdExport.InitialDirectory = appPath
        Else
            sfdExport.InitialDirectory = exportPath
        End If
        sfdExport.FileName = ""
        sfdExport.DefaultExt = ".csv"
        sfdExport.Filter = "Text files (*.csv)|*.csv|All files (*.*)|*.*"
        sfdExport.ShowDialog()
        Dim exportFile As String = sfdExport.FileName

        If exportFile.Length = 0 Then
            Exit Sub
        End If

        ' exportPath holds the chosen file's folder, and it is saved to row 0 of exportdir.xml;
        ' that file must already hold at least one row.
        If exportPath <> IO.Path.GetDirectoryName(exportFile) Then
            exportPath = IO.Path.GetDirectoryName(exportFile)
            expds.ReadXml(appPath + "\exportdir.xml")
            expds.Tables(0).Rows(0)("dir") = exportPath
            expds.AcceptChanges()
            expds.WriteXml(appPath + "\exportdir.xml")
        End If

        Dim swExport As IO.StreamWriter = Nothing
        Try
            ' CreateText replaces any existing file and writes UTF-8 text.
            swExport = IO.File.CreateText(exportFile)
            swExport.Write(strOutput)
            swExport.Flush()
        Catch ex As Exception
            MsgBox("File could not be created or written to." + vbCrLf _
                   + "Please verify that the filename is correct, and that you have write permissions for the desired directory." _
                   + vbCrLf + vbCrLf + "Exception: " + ex.Message, vbInformation + vbOKOnly, "Hook Exchange")
        Finally
            ' The writer is closed even when writing fails, so the file is released.
            If swExport IsNot Nothing Then
                swExport.Close()
            End If
        End Try

    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Closing is refused only while lastSendButton is "Cancel".
        If lastSendButton = "Cancel" Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Selects every grid row whose email column equals the email exactly; the last match becomes
    ''' the current row.
    ''' </summary>
    Private Sub selectUser(ByVal email As String)
        'Select user email in grid
        '**********************************************************

        Dim ixcnt As Integer = 0
        ' Starts at 1 to skip the header row.
        For ixcnt = 1 To fgUsers.Rows.Count - 1
            If fgUsers.Rows(ixcnt)(ABCOLS.Email) = email Then
                fgUsers.Rows(ixcnt).Selected = True
                fgUsers.Row = fgUsers.Rows(ixcnt).Index
            Else
                'Not needed but done for emphasis
                fgUsers.Rows(ixcnt).Selected = False
            End If
        Next

    End Sub

    Private Sub cmdSendDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendDelete.Click
        'Remove selected contacts from the send listbox
        '**********************************************

        For ixCnt As Integer = lbSend.SelectedItems.Count - 1 To 0 Step -1
            lbSend.Items.Remove(lbSend.SelectedItems(ixCnt))
        Next

        lblSendCount.Text = lbSend.Items.Count.ToString + " Contact(s)"

    End Sub

    ''' <summary>
    ''' Joins the list box entries with ";" and drops the trailing separator, for example "a;b"; an
    ''' empty list gives "".
    ''' </summary>
    Private Function getSendName() As String
        'append the listbox names in a single string
        '*************************************************

        Dim uName As String = ""

        If lbSend.Items.Count > 0 Then
            For ixCnt As Integer = 0 To lbSend.Items.Count - 1
                uName += lbSend.Items(ixCnt) & ";"
            Next
            uName = uName.Substring(0, uName.Length - 1)

        End If

        'Return the entire send string
        Return uName

    End Function

    Private Function chkSendName(ByVal chkEmail As String) As Boolean
        'Check listbox for matching email (name)
        '****************************************************

        Dim nameMatch As Boolean = False
        ' The comparison is exact and case-sensitive.
        For Each listItem As String In lbSend.Items
            If listItem = chkEmail Then
                nameMatch = True
                Exit For
            End If
        Next

        Return nameMatch

    End Function

    Private Sub addSendName(ByVal email As String)
        'Add to listbox if user not already there
        '*************************************************************

        If email.IndexOf(";") > -1 Then
            Dim lookNames() As String = email.Split(";")
            For ixcnt As Integer = 0 To lookNames.Length - 1
                If Not chkSendName(lookNames(ixcnt)) Then
                    lbSend.Items.Add(lookNames(ixcnt))
                End If
            Next
        Else
            If Not chkSendName(email) Then
                lbSend.Items.Add(email)
            End If
        End If

    End Sub

    Private Sub cmdEditSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditSel.Click
        'change the email address of existing selected row in listbox
        '************************************************************

        Dim editAdd As String = ""
        Dim ixcnt As Integer = 0
        Dim editcc As frmTextInput
        ' Keeps the last selected item; with nothing selected, editAdd stays "" and the dialog
        ' opens empty.
        For ixcnt = 0 To lbSend.SelectedItems.Count - 1
            editAdd = lbSend.SelectedItems(ixcnt)
        Next

        editcc = New frmTextInput
        editcc.chkInputText = editAdd
        editcc.chkMsgText = "Please edit this email address."
        editcc.ShowDialog()
        If editcc.chkDirty Then
            Dim chkEmail As String = editcc.chkInputText
            chkEmail = Trim(chkEmail)
            ' Nothing changes unless the edited address passes valCheck.
            If (valCheck(chkEmail)) Then
                For ixcnt = 0 To lbSend.Items.Count - 1
                    ' Every entry equal to the old address is replaced, not just the selected one.
                    If lbSend.Items(ixcnt) = editAdd Then
                        lbSend.Items(ixcnt) = chkEmail
                    End If
                Next
                lbSend.Refresh()
            End If
        End If

    End Sub

    Private Sub lbSend_SelectedIndexChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) Handles lbSend.SelectedIndexChanged

        If Not ignoreChange Then
            ' Editing is allowed only with zero or one selected entry, matching cmdEditSel's use
            ' of a single address.
            If lbSend.SelectedItems.Count > 1 Then
                cmdEditSel.Enabled = False
            Else
                cmdEditSel.Enabled = True
            End If
        End If

    End Sub

    Private Sub cbGroups_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cbGroups.SelectedIndexChanged

    End Sub
End Class
