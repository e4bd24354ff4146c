''' <summary>
''' Shows a dialog for entering or editing one contact's first and last name, email, phone, company,
''' comments and group memberships, and can export that contact's groups to a file. The caller sets
''' the properties (and addMode) before showing the form; Load copies them into the controls, and
''' after the form closes the caller should read them back only when isValid is True. Groups travel
''' as one pipe-delimited string that is split into the list box on load and after the group editor
''' runs, then joined again on OK. Company and groups are changed through the frmSelCompany and
''' frmUserGrps dialogs, whose results are kept only when their getChgd is True.
''' </summary>
Public Class frmUser

    ''' <summary>
    ''' Only a fully validated OK sets this True, so Cancel or closing the window any other way
    ''' leaves isValid False.
    ''' </summary>
    Private statValid As Boolean = False
    Private email As String = ""
    Private fname As String = ""
    Private lname As String = ""
    Private phone As String = ""
    Private company As String = ""
    Private comments As String = ""
    Private groups As String = ""

    Private addAddressee As Boolean = False

    Private Sub frmUser_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' addMode must be set before the form is shown, because the title is chosen here at Load.
        If addAddressee Then
            Text = "New Contact Setup"
        End If

        If fname.Length > 0 Then tbFName.Text = fname
        If lname.Length > 0 Then tbLName.Text = lname
        If email.Length > 0 Then tbEName.Text = email
        If phone.Length > 0 Then tbPhone.Text = phone
        If company.Length > 0 Then tbCompany.Text = company
        If comments.Length > 0 Then tbComments.Text = comments

        If groups.Length > 0 Then

            ' "Sales|East" becomes two list items, and a name with no pipe becomes one item. Empty
            ' segments, as in "A||B", become blank items.
            If groups.IndexOf("|") > -1 Then

                Dim arrGrps() As String = groups.Split("|")
                Dim intCnt As Integer = 0

                For intCnt = 0 To arrGrps.Length - 1

                    lbGroups.Items.Add(arrGrps(intCnt))

                Next

            Else

                lbGroups.Items.Add(groups)

            End If

            ' Assigning the Integer count to Text relies on implicit conversion to a string.
            lblGroupCount.Text = lbGroups.Items.Count

        End If

        tbFName.Focus()

    End Sub

    Friend ReadOnly Property isValid() As Boolean
        Get
            Return statValid
        End Get
    End Property

    Friend Property getEmail() As String
        Get
            Return email
        End Get

        Set(ByVal Value As String)
            email = Value
        End Set
    End Property

    Friend Property getFName() As String
        Get
            Return fname
        End Get

        Set(ByVal Value As String)
            fname = Value
        End Set
    End Property

    Friend Property getLName() As String
        Get
            Return lname
        End Get

        Set(ByVal Value As String)
            lname = Value
        End Set
    End Property

    Friend Property getPhone() As String
        Get
            Return phone
        End Get

        Set(ByVal Value As String)
            phone = Value
        End Set
    End Property

    Friend Property getCName() As String
        Get
            Return company
        End Get

        Set(ByVal Value As String)
            company = Value
        End Set
    End Property

    Friend Property getComments() As String
        Get
            Return comments
        End Get

        Set(ByVal Value As String)
            comments = Value
        End Set
    End Property

    Friend Property getGroups() As String
        Get
            Return groups
        End Get

        Set(ByVal Value As String)
            groups = Value
        End Set
    End Property

    Friend WriteOnly Property addMode() As Boolean
        Set(ByVal Value As Boolean)
            addAddressee = Value
        End Set
    End Property

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click

        statValid = False
        Me.Close()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click

        ' Checks run in order: first name, last name, then email. The first failure focuses its
        ' box and leaves the dialog open with statValid False. Fields already assigned before that
        ' failure keep their new values.
        fname = checkName(Trim(tbFName.Text))
        If fname.Length = 0 Then
            MsgBox("Please enter a first name.", MsgBoxStyle.Information, "Analyst Data Exchange New User Setup")
            tbFName.Focus()
            Exit Sub
        End If

        lname = checkName(Trim(tbLName.Text))
        If lname.Length = 0 Then
            MsgBox("Please enter a last name.", MsgBoxStyle.Information, "Analyst Data Exchange New User Setup")
            tbLName.Focus()
            Exit Sub
        End If

        email = Trim(tbEName.Text)
        If email.Length = 0 Then
            MsgBox("Please enter an email name (address).", MsgBoxStyle.Information, "Analyst Data Exchange New User Setup")
            tbEName.Focus()
            Exit Sub
        Else
            If Not valCheck(email) Then
                MsgBox("The email name provided is not a valid email address.", MsgBoxStyle.Information, "Analyst Data Exchange New User Setup")
                tbEName.Focus()
                Exit Sub
            End If
        End If

        ' Phone and comments are optional, so no emptiness check follows. Company is not read from
        ' tbCompany and changes only through cmdEditCompany.
        phone = checkName(Trim(tbPhone.Text))

        comments = checkName(Trim(tbComments.Text))

        groups = ""

        If lbGroups.Items.Count > 0 Then

            Dim intCnt As Integer

            ' Every item gets a trailing pipe, and the last one is removed below. For example,
            ' items A and B give "A|B|", which becomes "A|B".
            For intCnt = 0 To lbGroups.Items.Count - 1

                groups += lbGroups.Items(intCnt) & "|"

            Next

            If groups.EndsWith("|") Then groups = groups.Substring(0, groups.Length - 1)

        Else

            groups = ""

        End If

        statValid = True
        Me.Close()

    End Sub

    Private Sub cmdEditCompany_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditCompany.Click

        Dim frmC As New frmSelCompany

        ' The current company is passed in so the picker can start from it. The result is copied
        ' back only when the picker reports a change.
        If company.Length > 0 Then frmC.getCName = company

        frmC.ShowDialog()

        If frmC.getChgd Then

            company = frmC.getCName
            tbCompany.Text = company

        End If


    End Sub

    Private Sub cmdEditGroups_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditGroups.Click

        Dim frmG As New frmUserGrps

        If groups.Length > 0 Then frmG.getGNames = groups
        ' The name comes from the fields, not the text boxes. It therefore reflects the values
        ' from Load or the last OK attempt, not unsaved typing.
        If fname.Length > 0 Or lname.Length > 0 Then frmG.getUName = fname & " " & lname

        frmG.ShowDialog()

        If frmG.getChgd Then

            groups = frmG.getGNames

            lbGroups.Items.Clear()
            ' This split matches the one in Load. If the editor returns an empty string, one blank
            ' item is added and the count shows 1.
            If groups.IndexOf("|") > -1 Then

                Dim arrGrps() As String = groups.Split("|")
                Dim intCnt As Integer = 0

                For intCnt = 0 To arrGrps.Length - 1

                    lbGroups.Items.Add(arrGrps(intCnt))

                Next

            Else

                lbGroups.Items.Add(groups)

            End If

            lblGroupCount.Text = lbGroups.Items.Count

        End If


    End Sub

    Private Sub cmdExportGroups_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExportGroups.Click

        Dim strFile As String = ""

        ' The output is the full name on its first line, then one group per line. For example, Ann
        ' Lee in Sales gives "Ann Lee" & vbCrLf & "Sales" & vbCrLf.
        strFile = fname & " " & lname & vbCrLf

        Dim intCnt As Integer = 0

        For intCnt = 0 To lbGroups.Items.Count - 1

            strFile += lbGroups.Items(intCnt) & vbCrLf

        Next

        getFile(strFile)

    End Sub

    Sub getFile(ByVal strOutput As String)

        Dim strFilename As String
        Dim swExport As System.IO.StreamWriter = Nothing

        ' The dialog opens in the last used export folder, or in appPath if none has been recorded
        ' yet.
        If exportPath.Length = 0 Then
            sfdExport.InitialDirectory = appPath
        Else
            sfdExport.InitialDirectory = exportPath
        End If

        sfdExport.FileName = ""
        sfdExport.DefaultExt = ".csv"
        sfdExport.Filter = "Text files (*.csv)|*.csv|All files (*.*)|*.*"

        sfdExport.ShowDialog()

        strFilename = sfdExport.FileName

        ' FileName was cleared before the dialog opened, so an empty name here means the user
        ' cancelled, and nothing is written or saved.
        If strFilename.Length = 0 Then
            Exit Sub
        End If

        ' The XML is rewritten only when the chosen folder differs from the remembered one.
        If exportPath <> IO.Path.GetDirectoryName(strFilename) Then

            ' The chosen file's folder is written to the "dir" column of row 0 in exportdir.xml,
            ' which must already hold a table with at least one row.
            exportPath = IO.Path.GetDirectoryName(strFilename)

            expds.ReadXml(appPath & "\exportdir.xml")
            expds.Tables(0).Rows(0).Item("dir") = exportPath
            expds.AcceptChanges()
            expds.WriteXml(appPath & "\exportdir.xml")

        End If

        Try

            ' CreateText replaces any existing file of that name.
            swExport = System.IO.File.CreateText(strFilename)
            swExport.Write(strOutput)
            swExport.Flush()


        Catch ex As Exception

            MsgBox("File could not be created or written to." & vbCrLf & "Please verify that the filename is correct, and that you have write permissions for the desired directory." & vbCrLf & vbCrLf & "Exception: " + ex.Message, MsgBoxStyle.Information, "Hook Exchange")

        Finally

            ' swExport stays Nothing when CreateText throws, so Close runs only on a writer that
            ' was opened.
            If Not swExport Is Nothing Then

                swExport.Close()

            End If

        End Try

    End Sub

End Class
