''' <summary>
''' Holds app-wide settings, file names and four shared DataSets, along with helpers that clean
''' text, look up and extend the group and company lists, and validate a CSV contact import.
''' valGroup and valComp search table 0 of groupsds and companyds without regard to case. addGroup
''' and addComp append a row and rewrite that whole DataSet as XML under appPath, so appPath and the
''' DataSets must be loaded before those calls. valImportFile opens the file at importPath and uses
''' the name it is passed only for the extension check and in messages. It checks the header, then
''' passes each data row through chkImportFile and checkItem and returns "OK" or a message for the
''' user.
''' </summary>
Module ModGlobal
    Public appVer As String = "1.07"
    Public appPath As String = ""
    Public exportPath As String = ""
    Public importPath As String = ""
    ''' <summary>
    ''' valComp and addComp use only Tables(0) of companyds and read or write its cname column;
    ''' groupsds is used the same way with gname.
    ''' </summary>
    Public companyds As New DataSet
    Public groupsds As New DataSet
    Public abds As New DataSet
    Public expds As New DataSet
    Public flagSend As Boolean = False
    Public sendMode As String = ""
    ''' <summary>
    ''' addGroup and addComp join these file names to appPath with a backslash when they save the
    ''' DataSets.
    ''' </summary>
    Public gpsFile As String = "groups.xml"
    Public gpsSchemaFile As String = "groups.xsd"
    Public compsFile As String = "company.xml"
    Public compSchemaFile As String = "company.xsd"
    ''' <summary>
    ''' Pipes become spaces, asterisks become underscores, commas are dropped and double quotes
    ''' become spaces, so 'A|B,"C*"' comes out as 'A B C_ '. Commas and pipes both matter to the CSV
    ''' handling below, where commas separate fields and pipes stand in for commas inside quotes.
    ''' </summary>
    Public Function checkName(ByVal inputstr As String) As String
        Dim outstr As String = inputstr
        If outstr.IndexOf("|") > -1 Then
            outstr = outstr.Replace("|", " ")
        End If
        If outstr.IndexOf("*") > -1 Then
            outstr = outstr.Replace("*", "_")
        End If
        If outstr.IndexOf(",") > -1 Then
            outstr = outstr.Replace(",", "")
        End If
        If outstr.IndexOf(ControlChars.Quote) > -1 Then
            outstr = outstr.Replace(ControlChars.Quote, " ")

        End If
        Return outstr
    End Function
    ''' <summary>
    ''' Makes search text safe inside a RowFilter LIKE '%...%': quotes are doubled, e.g. O'Neil
    ''' becomes O''Neil, and the LIKE wildcards [ ] * % are bracketed so they match as typed.
    ''' </summary>
    Public Function likeText(ByVal text As String) As String
        Return Regex.Replace(text.Replace("'", "''"), "[\[\]*%]", "[$0]")
    End Function
    ''' <summary>
    ''' Validity comes back through the ByRef ok flag. Empty input gives "NULL" and ok = False.
    ''' Otherwise pipes turn back into commas, which undoes chkImportFile, and quotes are removed,
    ''' so "Smith| Jr" returns "Smith, Jr". valImportFile reads only the flag.
    ''' </summary>
    Public Function checkItem(ByVal inputstr As String, ByRef ok As Boolean) As String
        Dim outstr As String = ""
        If IsDBNull(inputstr) = True Then
            outstr = "NULL"
            ok = False
            Return outstr
        Else
            If inputstr = "" Then
                outstr = "NULL"
                ok = False
            Else
                inputstr = inputstr.Replace("|", ",")
                outstr = inputstr.Replace(ControlChars.Quote, "")
                ok = True
            End If
        End If
        Return outstr
    End Function
    Public Function valCheck(ByVal email As String) As Boolean
        Dim tmpOK As Boolean = True
        If email.IndexOf(",") > -1 Then
            email.Replace(",", ".")
        End If
        If email.Length > 0 Then
            If email.IndexOf("#") > -1 Then
                tmpOK = False
            ElseIf email.IndexOf(" ") > -1 Then
                tmpOK = False
            ElseIf email.IndexOf("~") > -1 Then
                tmpOK = False
            ElseIf email.IndexOf("&") > -1 Then
                tmpOK = False
            ElseIf email.IndexOf("*") > -1 Then
                tmpOK = False
            ElseIf email.IndexOf("+") > -1 Then
                tmpOK = False
            ElseIf email.IndexOf("@") = -1 Then
                tmpOK = False
            ElseIf email.IndexOf("@") <> email.LastIndexOf("@") Then
                tmpOK = False
            ElseIf email.IndexOf(".") = -1 Then
                tmpOK = False
            ElseIf email.IndexOf("@") > email.LastIndexOf(".") Then
                tmpOK = False
            End If
        End If
        Return tmpOK
    End Function
    ''' <summary>
    ''' A linear scan compares both sides through LCase and returns the stored spelling. "sales"
    ''' finds a row "Sales" and returns "Sales". No match returns "", so callers can test for
    ''' existence and get the canonical casing in one call.
    ''' </summary>
    Public Function valGroup(ByVal gname As String) As String
        Dim retstr As String = ""
        Dim ctr As Integer = 0
        For ctr = 0 To groupsds.Tables(0).Rows.Count - 1
            ' Exit For means the first matching row wins when names differ only in case.
            If LCase(groupsds.Tables(0).Rows(ctr).Item("gname")) = LCase(gname) Then
                retstr = groupsds.Tables(0).Rows(ctr).Item("gname")
                Exit For
            End If
        Next

        Return retstr
    End Function
    ''' <summary>
    ''' Returns 1 on success and 0 if any step throws; exceptions are swallowed. Existing names are
    ''' not checked here, because that check is what valGroup is for.
    ''' </summary>
    Public Function addGroup(ByVal gname As String) As Integer
        Dim flgInsert As Integer = 0
        Try

            Dim ndr As DataRow
            ndr = groupsds.Tables(0).NewRow
            ndr("gname") = gname
            groupsds.Tables(0).Rows.Add(ndr)
            ' AcceptChanges marks the new row as unchanged, and WriteXml then rewrites the whole
            ' file from the in-memory DataSet. If the write throws, the row stays in memory but 0
            ' is returned.
            groupsds.AcceptChanges()
            groupsds.WriteXml(appPath & "\" & gpsFile)
            flgInsert = 1
        Catch ex As Exception

        End Try
        Return flgInsert
    End Function
    ''' <summary>
    ''' Same case-insensitive lookup as valGroup, run against the company table's cname column.
    ''' </summary>
    Public Function valComp(ByVal cname As String) As String
        Dim retstr As String = ""
        Dim ctr As Integer = 0
        For ctr = 0 To companyds.Tables(0).Rows.Count - 1
            If LCase(companyds.Tables(0).Rows(ctr).Item("cname")) = LCase(cname) Then
                retstr = companyds.Tables(0).Rows(ctr).Item("cname")
                Exit For
            End If
        Next

        Return retstr
    End Function
    ''' <summary>
    ''' Mirrors addGroup for companies: append, accept, rewrite company.xml, and return 1 or 0.
    ''' </summary>
    Public Function addComp(ByVal cname As String) As Integer
        Dim flgInsert As Integer = 0
        Try

            Dim ndr As DataRow
            ndr = companyds.Tables(0).NewRow
            ndr("cname") = cname
            companyds.Tables(0).Rows.Add(ndr)
            companyds.AcceptChanges()
            companyds.WriteXml(appPath & "\" & compsFile)
            flgInsert = 1
        Catch ex As Exception

        End Try
        Return flgInsert
    End Function
    ''' <summary>
    ''' Protects commas inside quoted fields so that a later Split(",") keeps each such field whole.
    ''' The work is done only when the line holds at least two quotes. Exceptions are swallowed and
    ''' the line is returned as far as it got.
    ''' </summary>
    Public Function chkImportFile(ByVal line As String) As String
        Dim ctrSplit As Integer = 0

        Try
            If InStr(line, ControlChars.Quote) > 0 Then
                If InStr(line, ControlChars.Quote) <> InStrRev(line, ControlChars.Quote) Then
                    Dim tmpstring As String = "", tmpsecondquotepos As Integer
                    Dim newstring As String
                    Dim firstquotepos As Integer
                    Dim numofquotes As Integer = 0
                    Dim chkstring As String
                    Dim arrayMerge() As String
                    ' Counts the quotes so the next loop knows how many quoted pairs to walk.
                    For l As Integer = 0 To line.Length - 1
                        If line.Substring(l, 1) = ControlChars.Quote Then
                            numofquotes = numofquotes + 1
                        End If
                    Next
                    firstquotepos = line.IndexOf(ControlChars.Quote)
                    ' The bound numofquotes / 2 is a Double, so an odd count such as 3 gives 1.5
                    ' and the loop runs once.
                    For quotePair As Double = 1 To numofquotes / 2

                        tmpsecondquotepos = line.Substring(firstquotepos + 1).IndexOf(ControlChars.Quote)
                        chkstring = line.Substring(firstquotepos + 1, tmpsecondquotepos)
                        If chkstring <> "" Then
                            ' Comma to pipe is a one-for-one swap, so the line keeps its length
                            ' and the quote positions found so far stay valid.
                            newstring = chkstring.Replace(",", "|")
                            line = line.Replace(chkstring, newstring)
                        End If
                        ' Searches again from two characters past the opening quote plus the inner
                        ' length, which is just after the closing quote. In the example that is 4
                        ' + 9 + 2 = 15, since the closing quote sits at 14.
                        firstquotepos = line.Substring(firstquotepos + tmpsecondquotepos + 2).IndexOf(ControlChars.Quote) + firstquotepos + tmpsecondquotepos + 2

                    Next
                    ReDim arrayMerge(ctrSplit)
                    Dim arrayItem() As String = line.Split(",")
                    For e As Integer = 0 To arrayItem.Length - 1
                        ctrSplit = ctrSplit + 1
                    Next
                    If arrayItem.Length <> ctrSplit Then
                        Dim tmpct As Integer = arrayItem.Length - ctrSplit
                        Dim mergeCtr As Integer = 0
                        Dim skip As Boolean = False
                        For l2 As Integer = 0 To arrayItem.Length - 1
                            If skip = True Then
                                skip = False
                            Else
                                If InStr(arrayItem(l2), ControlChars.Quote) > 0 And InStr(arrayItem(l2).Substring(InStr(arrayItem(l2), ControlChars.Quote) + 1), ControlChars.Quote) = 0 Then
                                    If InStr(arrayItem(l2 + 1), ControlChars.Quote) > 0 Then
                                        tmpstring = arrayItem(l2) + "," + arrayItem(l2 + 1)
                                        tmpstring = tmpstring.TrimEnd(ControlChars.Quote)
                                        tmpstring = tmpstring.TrimStart(ControlChars.Quote)
                                        arrayMerge(mergeCtr) = tmpstring
                                        skip = True
                                    ElseIf InStr(arrayItem(l2 + 2), ControlChars.Quote) > 0 And tmpct <= 2 Then
                                        tmpstring = arrayItem(l2) + "," + arrayItem(l2 + 1) + "," + arrayItem(l2 + 2)
                                        tmpstring = tmpstring.TrimEnd(ControlChars.Quote)
                                        tmpstring = tmpstring.TrimStart(ControlChars.Quote)
                                        arrayMerge(mergeCtr) = tmpstring
                                        skip = True
                                    End If
                                Else
                                    arrayMerge(mergeCtr) = arrayItem(l2)
                                End If
                                mergeCtr = mergeCtr + 1
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        ' Only the pipe-substituted line is used by valImportFile.
        Return line
    End Function
    ''' <summary>
    ''' Returns "" for an empty name, a message for a wrong extension, and otherwise "OK" or the
    ''' last error found.
    ''' </summary>
    Public Function valImportFile(ByVal fname As String) As String
        Dim retstr As String = ""
        Dim arRecfields() As String
        Dim arrayItem() As String
        Dim fError As String = ""
        If fname.Length > 0 Then
            Dim rowctr As Integer = 0
            fname = fname.ToLower

            ' fname was lowered first, so the check ignores case. An .xlsx file gets specific
            ' advice about saving as CSV from Excel.
            If fname.EndsWith(".csv") = False Then
                If fname.EndsWith(".xlsx") = True Then
                    retstr = "The file selected does not have a .CSV extension.  in Excel, please select Save as type: CSV (comma delimited)."
                Else
                    retstr = "The file selected does not have a .CSV extension.  Please select a different file."
                End If
                Return retstr
            End If
            'get the import file and validate it
            Dim sr As New IO.StreamReader(importPath)
            ' The three column flags start True, meaning "missing", and are cleared as the header
            ' and rows show the column.
            Dim line As String = ""
            Dim FirstNameCol As Boolean = True
            Dim LastNameCol As Boolean = True
            Dim EmailCol As Boolean = True
            Dim numimpcols As Integer = 0

            Try
                line = sr.ReadLine
                If line IsNot Nothing Then
                    'check for heading
                    If InStr(UCase(line), "FIRST") = 0 Then
                        fError = "Fist Name column not found"
                    ElseIf InStr(UCase(line), "LAST") = 0 Then
                        fError = "Last name column not found"
                    ElseIf InStr(UCase(line), "EMAIL") = 0 Then
                        fError = "Email column not found"
                    Else
                        ' Header names are split on plain commas, stripped of quotes and trimmed,
                        ' then matched exactly: FIRST NAME or FIRST, LAST NAME or LAST, and EMAIL
                        ' or EMAIL ADDRESS. A header of "FirstName" passes the substring test
                        ' above but is still reported as missing here.
                        arRecfields = line.Split(","c)
                        numimpcols = arRecfields.Length()
                        For cb As Integer = 0 To numimpcols - 1

                            arRecfields(cb) = Trim(arRecfields(cb).Replace(ControlChars.Quote, ""))
                            If UCase(arRecfields(cb)) = "FIRST NAME" Or UCase(arRecfields(cb)) = "FIRST" Then
                                FirstNameCol = False
                            End If
                            If UCase(arRecfields(cb)) = "LAST NAME" Or UCase(arRecfields(cb)) = "LAST" Then
                                LastNameCol = False
                            End If
                            If UCase(arRecfields(cb)) = "EMAIL" Or UCase(arRecfields(cb)) = "EMAIL ADDRESS" Then
                                EmailCol = False
                            End If
                        Next
                        If FirstNameCol = True Or LastNameCol = True Or EmailCol = True Then
                            If FirstNameCol = True Then
                                fError = "First Name, "
                            End If
                            If LastNameCol = True Then
                                fError = fError + "Last Name, "
                            End If
                            If EmailCol = True Then
                                fError = fError + "Email Address, "
                            End If
                            If fError.Length > 0 Then
                                ' The list of names ends in ", ", and Substring removes those two
                                ' characters. "First Name, Email Address, " becomes "First Name,
                                ' Email Address".
                                fError = "The file: " + fname + " has missing required field(s): " + fError.Substring(0, fError.Length - 2) + " columns were not found in the header row.  Please update and import again"
                            End If
                        End If
                        ' Rows are still read when a header column was reported missing. fError
                        ' then keeps the header message unless a row sets its own.
                        While line IsNot Nothing
                            Try
                                line = sr.ReadLine
                                If line Is Nothing Then
                                    'at the end of the file
                                    Exit While
                                End If
                                ' Quoted commas become pipes and then all quotes are removed, so
                                ' the split below counts only the real separators.
                                line = chkImportFile(line)
                                line = line.Replace(ControlChars.Quote, "")

                                rowctr = rowctr + 1
                                arrayItem = line.Split(",")
                                Dim valid As Boolean = True
                                ' More fields than header columns sets this message. Fewer fields
                                ' make arrayItem(l) go out of range, which the Catch below
                                ' reports.
                                If numimpcols < arrayItem.Length Then
                                    fError = "Columns in header row do not match data rows."
                                End If
                                For l As Integer = 0 To numimpcols - 1
                                    If UCase(arRecfields(l)) = "FIRST NAME" Or UCase(arRecfields(l)) = "FIRST" Then
                                        ' Each blank required cell, in any row, sets its column's
                                        ' flag back to True, so the final message names that
                                        ' column.
                                        checkItem(arrayItem(l), valid)
                                        If valid = False Then FirstNameCol = True
                                    ElseIf UCase(arRecfields(l)) = "LAST NAME" Or UCase(arRecfields(l)) = "LAST" Then
                                        checkItem(arrayItem(l), valid)
                                        If valid = False Then LastNameCol = True
                                    ElseIf UCase(arRecfields(l)) = "EMAIL" Or UCase(arRecfields(l)) = "EMAIL ADDRESS" Then
                                        checkItem(arrayItem(l), valid)
                                        If valid = False Then EmailCol = True
                                    End If
                                Next
                            Catch ex As Exception
                                ' An exception's message replaces fError, and reading goes on with
                                ' the next line.
                                fError = "Error: " + ex.Message
                            End Try

                        End While
                        ' Row-level messages are built only when nothing was reported earlier. A
                        ' True flag here can only come from a blank cell, because the header check
                        ' already cleared it.
                        If fError.Length = 0 Then
                            If FirstNameCol = True Then
                                fError = "First Name, "
                            End If
                            If LastNameCol = True Then
                                fError = fError + "Last Name, "
                            End If
                            If EmailCol = True Then
                                fError = fError + "Email Address, "
                            End If
                            If fError.Length > 0 Then
                                fError = "The file: " + fname + " has missing required field(s): " + fError.Substring(0, fError.Length - 2) + " columns were not found in all data rows.  Please update and import again"
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                retstr = "Error: " + ex.Message
            End Try
            ' The Try catches every exception, so the reader is closed after both normal and
            ' failed reads.
            sr.Close()
            If fError.Length > 0 Then
                retstr = fError
            Else
                retstr = "OK"
            End If
        End If
        Return retstr
    End Function

End Module
