Imports System.IO

''' <summary>The rules in ModGlobal that the contact, import and send jobs rest on.</summary>
Public Class RuleTests

    <Fact>
    Public Sub CheckNameReplacesTheSeparators()
        ' The comma and each double quote become a space, so the comma and the space after it give
        ' two spaces.
        Assert.Equal("Smith  Bo ", checkName("Smith, ""Bo"""))
        ' A pipe becomes a space and an asterisk becomes an underscore.
        Assert.Equal("a b_c", checkName("a|b*c"))
    End Sub

    <Fact>
    Public Sub CheckItemMarksEmptyAndRestoresCommas()
        Dim ok As Boolean = True
        ' Empty input comes back as the text NULL and sets the ByRef flag to False.
        Assert.Equal("NULL", checkItem("", ok))
        Assert.False(ok)
        ' The surrounding quotes are stripped, the pipe turns back into a comma, and the flag is
        ' set True again.
        Assert.Equal("Smith, Jr", checkItem("""Smith| Jr""", ok))
        Assert.True(ok)
    End Sub

    ''' <summary>
    ''' Empty input counts as valid. Spaces and the characters # ~ &amp; * + are refused, as are a
    ''' missing or second @ and a domain without a dot, even when the part before the @ has one.
    ''' </summary>
    <Theory>
    <InlineData("ann.smith@x.com", True)>
    <InlineData("", True)>
    <InlineData("a#b@x.com", False)>
    <InlineData("a b@x.com", False)>
    <InlineData("a~b@x.com", False)>
    <InlineData("a&b@x.com", False)>
    <InlineData("a*b@x.com", False)>
    <InlineData("a+b@x.com", False)>
    <InlineData("ann.x.com", False)>
    <InlineData("a@b@x.com", False)>
    <InlineData("ann@xcom", False)>
    <InlineData("ann.smith@xcom", False)>
    Public Sub ValCheckRules(ByVal email As String, ByVal valid As Boolean)
        Assert.Equal(valid, valCheck(email))
    End Sub

    <Fact>
    Public Sub ChkImportFileMarksCommasInsideQuotedFields()
        ' Commas inside a quoted field become pipes and the quotes stay. An unclosed quote or an
        ' empty quoted field leaves the line as it was.
        Assert.Equal("Jo,""Smith| Jr"",js@x.com", chkImportFile("Jo,""Smith, Jr"",js@x.com"))
        Assert.Equal("""A| B"",""C| D"",e@x.com", chkImportFile("""A, B"",""C, D"",e@x.com"))
        Assert.Equal("Jo,""Smith, Jr,js@x.com", chkImportFile("Jo,""Smith, Jr,js@x.com"))
        Assert.Equal("Jo,"""",js@x.com", chkImportFile("Jo,"""",js@x.com"))
    End Sub

    Private Function Validate(ByVal name As String, ParamArray ByVal lines() As String) As String
        ' valImportFile reads the shared importPath, so it is set before the call. The GUID keeps
        ' each file name apart, and name supplies the extension.
        importPath = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & name)
        File.WriteAllLines(importPath, lines)
        Return valImportFile(importPath)
    End Function

    <Fact>
    Public Sub ValImportFileAcceptsAGoodFile()
        Assert.Equal("OK", Validate(".csv", "First,Last,Email Address,Company", "Jo,""Smith, Jr"",js@x.com,"))
    End Sub

    <Fact>
    Public Sub ValImportFileNamesWhatIsWrong()
        ' An .xlsx file gets a message that mentions Excel; other extensions get the plain one.
        Assert.StartsWith("The file selected does not have a .CSV extension.  in Excel", Validate(".xlsx", "x"))
        Assert.StartsWith("The file selected does not have a .CSV extension.  Please", Validate(".txt", "x"))
        Assert.Equal("Email column not found", Validate(".csv", "First Name,Last Name,Phone"))
        ' Emails passes the email-column check above but not the exact header names, so two fields
        ' are named as missing.
        Assert.EndsWith("has missing required field(s): Last Name, Email Address columns were not found in the header row.  Please update and import again",
                        Validate(".csv", "First Name,Lastname,Emails"))
        Assert.EndsWith("has missing required field(s): Last Name columns were not found in all data rows.  Please update and import again",
                        Validate(".csv", "First Name,Last Name,Email", "Jo,,jo@x.com"))
        Assert.Equal("Columns in header row do not match data rows.", Validate(".csv", "First Name,Last Name,Email", "Jo,Doe,jo@x.com,extra"))
        ' A row with fewer fields than the header yields a message that starts with Error:.
        Assert.StartsWith("Error: ", Validate(".csv", "First Name,Last Name,Email", "Jo,Doe"))
    End Sub
End Class
