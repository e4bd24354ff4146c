' Imports contacts from a comma-separated file into the shared address book held in abds, and
' releases the form's designer components when it is disposed. The import button handler picks a
' file and has valImportFile vet it. It then reads the header to learn which column holds which
' field, and turns each data line into a row of a local users table. Each accepted row either
' becomes a new address book row or, when getUser finds its email already present, is merged into
' the existing row; unknown companies and groups are registered through addComp and addGroup along
' the way. The address book is saved to abFile under appPath when anything was added or updated,
' and the accepted rows go to lastimport.xml when no error was recorded.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose (disposing True), and the
        ' base form is disposed in Finally so that it still runs if releasing the components
        ' throws.
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs the whole import on the UI thread. Rows are accepted or rejected one at a time, so a
    ''' file that fails partway through can still have changed the address book.
    ''' </summary>
    Private Sub cmdImport_Click(sender As Object, e As System.EventArgs) Handles cmdImport.Click
        ' importPath keeps its value between clicks: with no earlier import the dialog opens in
        ' appPath, otherwise in the folder of the last chosen file.
        If importPath.Length = 0 Then
            ofdImport.InitialDirectory = appPath
        Else
            ofdImport.InitialDirectory = IO.Path.GetDirectoryName(importPath)
        End If

        ' FileName is cleared first so that a cancelled dialog leaves it empty; the dialog's
        ' result is not checked, and the empty name at the test below is what stops the import.
        ofdImport.FileName = ""
        ofdImport.DefaultExt = ".csv"
        ofdImport.Filter = "Text files (*.csv)|*.csv|All files (*.*)|*.*"
        ofdImport.ShowDialog()

        Dim fn As String
        fn = ofdImport.FileName

        ' The length is converted to Boolean, so any non-empty path goes on.
        If fn.Length Then
            ' The chosen file is kept in importPath, and its folder is the starting location next
            ' time.
            If Not fn = importPath Then
                importPath = fn
            End If

            Dim sAns As String
            ' valImportFile must return exactly "OK"; any other string is shown to the user as the
            ' reason, and the import stops before the file is opened.
            sAns = valImportFile(importPath)

            If Not sAns = "OK" Then
                MsgBox(sAns, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Import Error")
                Exit Sub
            End If

            Dim tbl As DataTable
            ' Holds only the rows that pass validation, always with these five columns whatever
            ' the file's header says, and is written to lastimport.xml at the end.
            tbl = New DataTable
            tbl.TableName = "users"
            tbl.Columns.Add("First", System.Type.GetType("System.String"))
            tbl.Columns.Add("Last", System.Type.GetType("System.String"))
            tbl.Columns.Add("Email", System.Type.GetType("System.String"))
            tbl.Columns.Add("Company", System.Type.GetType("System.String"))
            tbl.Columns.Add("Groups", System.Type.GetType("System.String"))

            Dim row As DataRow
            row = Nothing
            Dim sErr As String
            sErr = ""
            ' sRowCount ends as the number of accepted rows and eRowCount as the number of
            ' rejected ones.
            Dim sRowCount As Integer, eRowCount As Integer
            sRowCount = 0
            eRowCount = 0

            If importPath.Length > 0 Then
                Me.Cursor = Cursors.WaitCursor

                Dim sFile As String
                ' The extension test is case-insensitive, so "Book.CSV" is accepted.
                sFile = importPath.ToLower()

                Dim i As Integer
                i = 0

                If sFile.EndsWith(".csv") Then
                    Dim sFileIn As System.IO.StreamReader = Nothing
                    Try
                        sFileIn = New System.IO.StreamReader(importPath)
                        Dim sRowIn As String
                        sRowIn = ""

                        Dim sFields() As String
                        Dim sData() As String

                        Dim iColCount As Integer
                        Dim iRowCount As Integer
                        Dim iUpdCount As Integer
                        Dim i2 As Integer
                        iColCount = 0
                        iRowCount = 0
                        iUpdCount = 0
                        i2 = 0

                        ' The first line is the header. An empty file or a blank first line skips
                        ' all parsing while sErr stays empty, so the end message reports success
                        ' with 0 of 0 contacts.
                        Try
                            sRowIn = sFileIn.ReadLine()
                        Catch ex As Exception
                            sErr = ex.Message
                        End Try
                        If Not sRowIn Is Nothing Then
                            i2 = sRowIn.Length
                        Else
                            i2 = 0
                        End If
                        If i2 > 0 And Not sRowIn Is Nothing And sErr = "" Then
                            ' Each word is looked for anywhere in the uppercased header line,
                            ' which is looser than the exact names matched per column below; a
                            ' header of "FirstName" passes here but fills no column. The first
                            ' failure is kept in sErr, no data line is read, and the final message
                            ' reports it.
                            If InStr(UCase(sRowIn), "FIRST",) = 0 Then
                                sErr = "Fist Name column not found"
                            ElseIf InStr(UCase(sRowIn), "LAST",) = 0 Then
                                sErr = "Last name column not found"
                            ElseIf InStr(UCase(sRowIn), "EMAIL",) = 0 Then
                                sErr = "Email column not found"
                            Else
                                ' Header names are split on every comma, stripped of double quotes
                                ' and trimmed, so field i4 of each data line is matched to header
                                ' name i4 by position alone.
                                sFields = sRowIn.Split(",")
                                iColCount = sFields.Length
                                For i3 As Integer = 0 To iColCount - 1
                                    sFields(i3) = Trim(sFields(i3).Replace(Chr(34), ""))
                                Next

                                ' Each pass reads one data line. i counts every line read, blank
                                ' ones included, and is the total shown in the final message.
                                Do While Not sRowIn Is Nothing
                                    Try
                                        sRowIn = sFileIn.ReadLine()
                                        If sRowIn Is Nothing Then Exit Do
                                        ' Quotes are removed only after chkImportFile has seen the
                                        ' line, so the split below works on bare values.
                                        sRowIn = chkImportFile(sRowIn)
                                        sRowIn = sRowIn.Replace(Chr(34), "")
                                        i = i + 1
                                    Catch ex As Exception
                                        sErr = ex.Message
                                    End Try
                                    If Not sRowIn Is Nothing Then
                                        i2 = sRowIn.Length
                                    Else
                                        i2 = 0
                                    End If

                                    ' Once sErr holds any message, this test fails for every
                                    ' remaining line, so those lines are still read and counted in
                                    ' i but are neither added nor counted as rejected.
                                    If i2 > 0 And Not sRowIn Is Nothing And sErr = "" Then
                                        sData = sRowIn.Split(",")

                                        Dim sOK As Boolean
                                        sOK = True
                                        Dim sRowOK As Boolean
                                        sRowOK = True

                                        ' Only extra data fields are flagged here. A row with
                                        ' fewer fields than the header is filled out with empty
                                        ' fields, which checkItem reads as missing.
                                        If iColCount < sData.Length Then
                                            ' Setting sErr rejects this row and, through the test
                                            ' above, stops processing of all later rows; the final
                                            ' message then reports this error even though earlier
                                            ' rows were already applied to the address book.
                                            sErr = "Columns in header row do not match data rows."
                                            sRowOK = False
                                        End If
                                        If iColCount > sData.Length Then ReDim Preserve sData(iColCount - 1)

                                        row = tbl.NewRow

                                        Dim i4 As Integer
                                        ' Columns whose header matches none of the names below are
                                        ' ignored. sOK carries across the columns of one row, so
                                        ' any false result from First, Last or Email rejects the
                                        ' row.
                                        For i4 = 0 To iColCount - 1
                                            If UCase(sFields(i4)) = "FIRST NAME" Or UCase(sFields(i4)) = "FIRST" Then
                                                row("first") = checkItem(sData(i4), sOK)
                                            ElseIf UCase(sFields(i4)) = "LAST NAME" Or UCase(sFields(i4)) = "LAST" Then
                                                row("last") = checkItem(sData(i4), sOK)
                                            ElseIf UCase(sFields(i4)) = "EMAIL" Or UCase(sFields(i4)) = "EMAIL ADDRESS" Then
                                                Dim sMail As String
                                                sMail = checkItem(sData(i4), sOK)
                                                If sMail.IndexOf("@") > 0 And sMail.IndexOf(".") > 0 Then
                                                    row("email") = sMail
                                                Else
                                                    ' Only this row is rejected; the rows after it are
                                                    ' still read.
                                                    sOK = False
                                                End If
                                            ElseIf UCase(sFields(i4)) = "COMPANY" Then
                                                row("company") = checkItem(sData(i4), sOK)
                                                ' Company is optional: sOK is set back to True
                                                ' whatever checkItem reported, so a missing company
                                                ' never rejects a row.
                                                sOK = True
                                            ElseIf UCase(sFields(i4)) = "GROUP" Or UCase(sFields(i4)) = "GROUPS" Or UCase(sFields(i4)) = "ADX GROUPS" Then
                                                row("groups") = Trim(checkItem(sData(i4), sOK))
                                                ' Groups are optional in the same way as company.
                                                sOK = True
                                            End If
                                            If Not sOK Then
                                                sRowOK = False
                                            End If
                                        Next

                                        ' An accepted row goes into the local table first. getUser
                                        ' then matches it by email against the address book, and
                                        ' an empty email on the returned user means no contact
                                        ' exists yet.
                                        If sRowOK Then
                                            tbl.Rows.Add(row)
                                            tbl.AcceptChanges()
                                            Dim sMail As String
                                            sMail = row("email")

                                            Dim sGroups As String
                                            sGroups = ""
                                            ' sGroups keeps the group text for the split below and
                                            ' stays empty when the file has no group column.
                                            If Not IsDBNull(row("groups")) Then sGroups = row("groups")

                                            Dim u As cUser
                                            u = getUser(sMail)

                                            Dim adxok As Boolean

                                            ' A new address book row is built from the imported
                                            ' names and email, with phone and comments starting
                                            ' empty.
                                            If u.email.Length = 0 Then
                                                Dim adxrow As DataRow
                                                adxrow = abds.Tables(0).NewRow

                                                adxrow("fname") = row("first")
                                                adxrow("lname") = row("last")
                                                adxrow("ename") = row("email")

                                                ' A company of "" or the text "NULL" leaves the
                                                ' company field unset, while a missing company
                                                ' column sets it to "". A company unknown to valComp
                                                ' (empty result) is registered through addComp.
                                                If Not IsDBNull(row("company")) Then
                                                    If Not row("company") = "" And Not row("company") = "NULL" Then
                                                        adxrow("company") = row("company")
                                                        If valComp(row("company")).Length = 0 Then
                                                            addComp(row("company"))
                                                        End If
                                                    End If
                                                Else
                                                    adxrow("company") = ""
                                                End If
                                                adxrow("phone") = ""
                                                adxrow("comments") = ""

                                                If Not IsDBNull(row("groups")) Then
                                                    If Not row("groups") = "" And Not row("groups") = "NULL" Then
                                                        Dim grpArr() As String
                                                        grpArr = Nothing
                                                        ' A separator splits when a name stands before it,
                                                        ' and ";" is tried before "|". For example,
                                                        ' "Sales; Ops" becomes "Sales" and "Ops", and "a;b"
                                                        ' becomes "a" and "b".
                                                        If sGroups.IndexOf(";") > 0 Then
                                                            grpArr = sGroups.Split(";")
                                                        ElseIf sGroups.IndexOf("|") > 0 Then
                                                            grpArr = sGroups.Split("|")
                                                        Else
                                                            ReDim grpArr(0)
                                                            grpArr(0) = sGroups
                                                        End If

                                                        Dim i5 As Integer, s As String
                                                        i5 = 0
                                                        s = ""
                                                        ' Each name is trimmed, appended with a trailing "|"
                                                        ' and registered through addGroup when valGroup
                                                        ' returns an empty string.
                                                        For i5 = 0 To grpArr.Length - 1
                                                            grpArr(i5) = Trim(grpArr(i5))
                                                            s = s & grpArr(i5) & "|"
                                                            If valGroup(grpArr(i5)).Length = 0 Then
                                                                addGroup(grpArr(i5))
                                                            End If
                                                        Next
                                                        ' The trailing "|" is dropped. For example, "Sales;
                                                        ' Ops" builds "Sales|Ops|", which becomes
                                                        ' "Sales|Ops" with grpcount 2.
                                                        s = s.Substring(0, s.Length - 1)

                                                        adxrow("groups") = s
                                                        adxrow("grpcount") = grpArr.Length
                                                    Else
                                                        adxrow("groups") = ""
                                                        adxrow("grpcount") = 0
                                                    End If
                                                End If

                                                ' iRowCount counts new contacts; either this count
                                                ' or iUpdCount above zero triggers saving the
                                                ' address book after the loop.
                                                abds.Tables(0).Rows.Add(adxrow)
                                                iRowCount = iRowCount + 1
                                            Else
                                                ' adxok records whether anything about the existing
                                                ' contact changed, and gates the write-back below.
                                                adxok = False
                                                If Not IsDBNull(row("company")) Then
                                                    If Not row("company") = "" And Not row("company") = "NULL" Then
                                                        ' The imported company replaces the stored one, and
                                                        ' the update counts even when both are the same.
                                                        ' valComp is used only to decide whether addComp
                                                        ' must register the company.
                                                        u.cName = row("company")
                                                        Dim cName As String
                                                        cName = valComp(row("company"))
                                                        iUpdCount = iUpdCount + 1
                                                        adxok = True
                                                        If cName.Length = 0 Then
                                                            addComp(row("company"))
                                                        End If
                                                    End If
                                                End If
                                                If Not IsDBNull(row("groups")) Then
                                                    If Not row("groups") = "" And Not row("groups") = "NULL" Then
                                                        Dim skCount As Integer
                                                        skCount = 0
                                                        Dim grpArr() As String
                                                        grpArr = Nothing

                                                        If sGroups.IndexOf(";") > 0 Then
                                                            grpArr = sGroups.Split(";")
                                                        ElseIf sGroups.IndexOf("|") > 0 Then
                                                            grpArr = sGroups.Split("|")
                                                        Else
                                                            ReDim grpArr(0)
                                                            grpArr(0) = sGroups
                                                        End If

                                                        Dim i5 As Integer, sAddGroups As String
                                                        i5 = 0
                                                        sAddGroups = ""
                                                        For i5 = 0 To grpArr.Length - 1
                                                            grpArr(i5) = Trim(grpArr(i5))
                                                            skCount += 1
                                                            Dim sgName As String
                                                            ' For a known group, the string valGroup returns is
                                                            ' stored instead of the imported text; unknown
                                                            ' groups are registered and kept as imported.
                                                            ' skCount counts every listed group, so "A;B" gives
                                                            ' "|A|B" and 2.
                                                            sgName = valGroup(grpArr(i5))
                                                            If sgName.Length = 0 Then
                                                                addGroup(grpArr(i5))
                                                                sAddGroups = sAddGroups & "|" & grpArr(i5)
                                                            Else
                                                                sAddGroups = sAddGroups & "|" & sgName
                                                            End If
                                                        Next
                                                        ' This is a substring test on the whole joined
                                                        ' sequence. If the stored groups are "X|A|B" and the
                                                        ' import lists "A;B", then "|A|B" is found and
                                                        ' nothing changes. Any other combination is appended
                                                        ' in full, without the leading "|" when the contact
                                                        ' has no groups yet.
                                                        If u.groups.Length = 0 Then sAddGroups = sAddGroups.Substring(1)
                                                        If u.groups.IndexOf(sAddGroups) = -1 Then
                                                            u.groups &= sAddGroups
                                                            ' grpcount grows by skCount only when the groups
                                                            ' text actually changed.
                                                            u.grpcount += skCount
                                                            iUpdCount = iUpdCount + 1
                                                            adxok = True
                                                        End If
                                                    End If
                                                End If

                                                If adxok Then
                                                    Dim i3 As Integer
                                                    Dim iRow As Integer
                                                    iRow = -1
                                                    ' The matching address book row is found by a
                                                    ' case-insensitive scan on email. Only the first
                                                    ' match is given the merged company, groups and
                                                    ' group count.
                                                    For i3 = 0 To ModGlobal.abds.Tables(0).Rows.Count - 1
                                                        If LCase(u.email) = LCase(abds.Tables(0).Rows(i3)("ename")) Then
                                                            iRow = i3
                                                            abds.Tables(0).Rows(iRow)("company") = u.cName
                                                            abds.Tables(0).Rows(iRow)("groups") = u.groups
                                                            abds.Tables(0).Rows(iRow)("grpcount") += u.grpcount
                                                            abds.AcceptChanges()
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        Else
                                            eRowCount = eRowCount + 1
                                        End If
                                    End If
                                Loop
                                If Not sFileIn Is Nothing Then
                                    sFileIn.Close()
                                End If
                                ' Counts both new and merged contacts, since every accepted row
                                ' was added to tbl first.
                                sRowCount = tbl.Rows.Count

                                ' The address book is written even when sErr was set partway
                                ' through, so rows applied before the error are kept on disk.
                                If iRowCount > 0 Or iUpdCount > 0 Then
                                    abds.AcceptChanges()
                                    abds.WriteXml(appPath & "\" & abFile)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' A failure while reading or saving ends the import here. The summary is
                        ' not shown and lastimport.xml is not written, but rows already applied to
                        ' abds in memory remain.
                        Me.Cursor = Cursors.Default
                        MsgBox(ex.Message, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Import Error")
                        Exit Sub
                    Finally
                        ' The file is released on every way out, the error above included.
                        If Not sFileIn Is Nothing Then sFileIn.Close()
                    End Try
                Else
                    Me.Cursor = Cursors.Default
                    MsgBox("This import process requires a .CSV file.", MsgBoxStyle.Information, "Analyst Data Exchange Address Book Import Error")
                    Exit Sub
                End If
                Me.Cursor = Cursors.Default

                Dim sMsg As String
                sMsg = ""

                ' For example, a header plus five data lines, one of them blank and one with a bad
                ' email, gives "3 of 5". lastimport.xml, which holds only the accepted rows, is
                ' written only on this path.
                If sErr.Length = 0 Then
                    sMsg = "The file imported successfully with " & sRowCount & " of " & i & " contacts processed."
                    Dim sSaveFile As String
                    sSaveFile = appPath & "\lastimport.xml"
                    tbl.WriteXml(sSaveFile)
                Else
                    sMsg = "The file could not be read: " & sErr
                End If
                MsgBox(sMsg, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Import Completed")
            End If
        End If
    End Sub

End Class
