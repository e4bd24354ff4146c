''' <summary>
''' Lets the user pick a company name from a list kept in company.xml under appPath, or add a new
''' one. Load reads the schema and then any saved names into the shared dataset companyds and fills
''' the list box from its first table. Add appends a new, non-duplicate name to both the list and
''' the dataset. OK requires a selection, stores it in cName and sets dirtyFlag, and writes the
''' dataset back to the file only if a name was added. The caller can set getCName beforehand to
''' preselect a name and reads getCName and getChgd afterwards.
''' </summary>
Public Class frmSelCompany

    Private compsFile As String = "company.xml"
    Private compSchemaFile As String = "company.xsd"
    Private cName As String = ""
    Private cCount As Integer = 0
    Private newFlag As Boolean = False
    Private dirtyFlag As Boolean = False

    Private Sub frmSelCompany_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            lbCompany.Items.Clear()
            companyds.Clear()
            ' Load schema defaults
            companyds.ReadXmlSchema(appPath & "\" & compSchemaFile)
            If New IO.FileInfo(appPath & "\" & compsFile).Exists = True Then
                companyds.ReadXml(appPath & "\" & compsFile)
            End If

            If companyds.Tables(0).Rows.Count > 0 Then
                ' cCount caches the row count and bounds the duplicate check in
                ' cmdAddCompany_Click, so it is refreshed whenever a row is added.
                cCount = companyds.Tables(0).Rows.Count
                Dim i As Integer = 0
                For i = 0 To cCount - 1
                    lbCompany.Items.Add(companyds.Tables(0).Rows(i).Item("cname"))
                Next
                ' Preselects the name the caller passed in through getCName.
                lbCompany.SelectedItem = cName
                If cName.Length > 0 Then
                    lbCompany.SelectedItem = cName
                End If
            Else
                lblDisplayMsg.Text = "No company names have been saved yet.  Please add a new company name and select it."
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Startup Error")
        End Try

    End Sub

    Friend Property getCName() As String
        Get
            Return cName
        End Get
        Set(ByVal value As String)
            cName = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes dirtyFlag as a string, so a caller reads "True" after a successful OK. A string
    ''' assigned through the setter is converted back to Boolean.
    ''' </summary>
    Friend Property getChgd() As String
        Get
            Return dirtyFlag
        End Get
        Set(ByVal value As String)
            dirtyFlag = value
        End Set
    End Property

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If lbCompany.SelectedItems.Count = 0 Then
            lblDisplayMsg.Text = "No company was selected.  Please select a company name and click OK again."
            Exit Sub
        End If
        cName = lbCompany.SelectedItem
        dirtyFlag = True
        ' Only additions trigger a save, and selecting an existing name leaves the file untouched.
        ' Cancel never writes, so names added in a cancelled session are not kept.
        If newFlag = True Then
            companyds.WriteXml(appPath & "\" & compsFile)
        End If
        Me.Close()
    End Sub

    Private Sub cmdAddCompany_Click(sender As Object, e As EventArgs) Handles cmdAddCompany.Click
        Dim compName As String = Trim(tbCName.Text)
        If compName.Length = 0 Then
            lblDisplayMsg.Text = "No company name was entered.  Please enter a company name and click Add again."
            Exit Sub
        End If
        ' Commas are removed, so "Smith, Inc" is stored as "Smith Inc".
        If compName.IndexOf(",") > -1 Then compName = compName.Replace(",", "")

        Dim i As Integer = 0
        ' On a match, the existing entry is selected instead of adding a duplicate.
        For i = 0 To cCount - 1
            If compName = companyds.Tables(0).Rows(i).Item("cname") Then
                lblDisplayMsg.Text = "That company name was already entered.  Please enter a new company name or select one."
                lbCompany.SelectedItem = compName
                Exit Sub
            End If
        Next

        lbCompany.Items.Add(compName)

        Try
            Dim newRow As DataRow
            newRow = companyds.Tables(0).NewRow()
            newRow("cname") = compName
            companyds.Tables(0).Rows.Add(newRow)
            ' WriteXml writes every current row whatever its row state, so accepting changes here
            ' still lets cmdOK_Click save the new row.
            companyds.AcceptChanges()
            cCount = companyds.Tables(0).Rows.Count
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Startup Error")
            Exit Sub
        End Try

        ' Marks that the dataset now differs from the file, so OK writes it back.
        newFlag = True

    End Sub
End Class
