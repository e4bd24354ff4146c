Public Class frmUserGrps

    ''' <summary>
    ''' Both file names are joined to appPath with a backslash when the form loads, and gpsFile is
    ''' used again when OK saves a new group.
    ''' </summary>
    Dim gpsFile As String = "groups.xml"
    Dim gpsSchemaFile As String = "groups.xsd"
    ''' <summary>
    ''' Holds the chosen group names joined by "|". The caller sets it through getGNames before the
    ''' form loads, and cmdOK_Click rebuilds it from lbSelected.
    ''' </summary>
    Dim gNames As String = ""
    Dim uName As String = ""
    Dim gTotalCount As Integer = 0
    Dim gAvailCount As Integer = 0
    Dim gSelCount As Integer = 0
    ''' <summary>
    ''' Only cmdNewGroup_Click sets this, and it makes cmdOK_Click write the whole dataset back to
    ''' gpsFile.
    ''' </summary>
    Dim newFlag As Boolean = False
    ''' <summary>
    ''' Becomes True only in cmdOK_Click, so a caller reading getChgd after the form closes can tell
    ''' OK from any other way of closing.
    ''' </summary>
    Dim dirtyFlag As Boolean = False

    Private Sub frmUserGrps_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim i As Integer
        Dim s() As String

        i = 0
        If uName.Length > 0 Then
            Me.Text = Me.Text & " for " & uName
        End If

        lbSelected.Items.Clear()
        lbGroups.Items.Clear()
        Try
            groupsds.Clear()
            ' The schema is read before the data, so the table and its gName column exist even
            ' when gpsFile is absent. Any failure here shows the message and leaves both lists
            ' empty.
            groupsds.ReadXmlSchema(appPath & "\" & gpsSchemaFile)
            Dim fi As New IO.FileInfo(appPath & "\" & gpsFile)
            If fi.Exists = True Then groupsds.ReadXml(appPath & "\" & gpsFile)
            If groupsds.Tables.Count > 0 Then
                ' gTotalCount stays 0 when there is no data, which skips the fill loop below.
                If groupsds.Tables(0).Rows.Count > 0 Then gTotalCount = groupsds.Tables(0).Rows.Count
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Startup Error")
            Exit Sub
        End Try

        ' A single name with no "|" takes the Else branch. "Home|Work" adds Home and Work as two
        ' entries.
        If gNames.Length > 0 Then
            If gNames.IndexOf("|") > -1 Then
                s = gNames.Split("|")
                For i = 0 To s.Length - 1
                    lbSelected.Items.Add(s(i))
                Next
            Else
                lbSelected.Items.Add(gNames)
            End If
            lblSGroups.Text = "Selected: " & lbSelected.Items.Count
        End If

        Dim gn As String
        ' Every row whose name is not already in gNames goes to Available, so the two lists
        ' together show each stored group once.
        For i = 0 To gTotalCount - 1
            gn = groupsds.Tables(0).Rows(i).Item("gName")
            ' A name is already selected if it is a whole entry of the pipe-joined list: first,
            ' between two "|", last after "|", or the only entry. With gNames "Home|Work", both
            ' Home and Work stay out of Available, and "DevOps|Work" leaves Ops in it.
            If gNames.StartsWith(gn & "|") OrElse gNames.IndexOf("|" & gn & "|") > -1 OrElse gNames.EndsWith("|" & gn) OrElse gNames = gn Then
            Else
                lbGroups.Items.Add(gn)
            End If
        Next
        lblAGroups.Text = "Available: " & lbGroups.Items.Count

    End Sub

    Friend Property getGNames() As String
        Get
            Return gNames
        End Get
        Set(ByVal value As String)
            gNames = value
        End Set
    End Property

    ''' <summary>
    ''' The Boolean flag travels through a String property, so Get yields its text form and Set
    ''' converts the text back to a Boolean.
    ''' </summary>
    Friend Property getChgd() As String
        Get
            Return dirtyFlag
        End Get
        Set(ByVal value As String)
            dirtyFlag = value
        End Set
    End Property

    Friend Property getUName() As String
        Get
            Return uName
        End Get
        Set(ByVal value As String)
            uName = value
        End Set
    End Property

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim i As Integer
        ' Only a run that added a group rewrites the file. Moving groups between lists changes
        ' gNames alone.
        If newFlag = True Then groupsds.WriteXml(appPath & "\" & gpsFile)
        gNames = ""
        For i = 0 To lbSelected.Items.Count - 1
            ' "Home" and "Work" give "Home|Work|", and the next line trims the trailing "|". An
            ' empty list leaves gNames as "".
            gNames += lbSelected.Items(i) & "|"
        Next
        If gNames.Length > 0 Then gNames = gNames.Substring(0, gNames.Length - 1)
        dirtyFlag = True
        Me.Close()
    End Sub

    Private Sub cmdNewGroup_Click(sender As Object, e As EventArgs) Handles cmdNewGroup.Click
        Dim checkTxt As String = checkName(Trim(tbGName.Text))
        ' An empty result from checkName ends the click with nothing added.
        If checkTxt.Length = 0 Then Exit Sub
        Dim i As Integer
        Dim nr As DataRow
        If groupsds.Tables(0).Rows.Count > 0 Then
            For i = 0 To groupsds.Tables(0).Rows.Count - 1
                ' The trimmed name is compared against every stored row, and a match stops the add
                ' before any row is created.
                If checkTxt = groupsds.Tables(0).Rows(i).Item("gname") Then
                    MsgBox("That group name already exists.", MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
                    Exit Sub
                End If
            Next
        End If
        nr = groupsds.Tables(0).NewRow
        nr.Item("gname") = checkTxt
        groupsds.Tables(0).Rows.Add(nr)
        ' The new row lives only in memory until OK writes the file.
        groupsds.AcceptChanges()
        newFlag = True
        ' A new group goes straight to Selected, never to Available.
        lbSelected.Items.Add(checkTxt)
        lblSGroups.Text = "Selected: " & lbSelected.Items.Count
    End Sub

    Private Sub cmdAddGrp_Click(sender As Object, e As EventArgs) Handles cmdAddGrp.Click
        Dim i As Integer
        If lbGroups.SelectedItems.Count = 0 Then
            MsgBox("Please selects a group name from those Available.", MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
            Exit Sub
        End If
        ' The count is read once before the loop. Each pass moves the item SelectedItem returns at
        ' that moment, and the removal lets the next selected entry take its place.
        For i = 0 To lbGroups.SelectedItems.Count - 1
            lbSelected.Items.Add(lbGroups.SelectedItem)
            lbGroups.Items.Remove(lbGroups.SelectedItem)
        Next
        lblSGroups.Text = "Selected: " & lbSelected.Items.Count
        lblAGroups.Text = "Available: " & lbGroups.Items.Count
    End Sub

    Private Sub cmdDrop_Click(sender As Object, e As EventArgs) Handles cmdDrop.Click
        Dim i As Integer
        If lbSelected.SelectedItems.Count = 0 Then
            MsgBox("Please selects a group name from those Selected.", MsgBoxStyle.Information, "Analyst Data Exchange Address Book")
            Exit Sub
        End If
        For i = 0 To lbSelected.SelectedItems.Count - 1
            lbGroups.Items.Add(lbSelected.SelectedItem)
            lbSelected.Items.Remove(lbSelected.SelectedItem)
        Next
        lblSGroups.Text = "Selected: " & lbSelected.Items.Count
        lblAGroups.Text = "Available: " & lbGroups.Items.Count
    End Sub

    Private Sub lbGroups_DoubleClick(sender As Object, e As EventArgs) Handles lbGroups.DoubleClick
        ' Double-clicking reuses the button's path, including its message when nothing is
        ' selected.
        cmdAddGrp.PerformClick()
    End Sub

    Private Sub lbSelected_DoubleClick(sender As Object, e As EventArgs) Handles lbSelected.DoubleClick
        ' Mirrors the Available list: double-clicking a Selected entry drops it back through
        ' cmdDrop.
        cmdDrop.PerformClick()
    End Sub
End Class
