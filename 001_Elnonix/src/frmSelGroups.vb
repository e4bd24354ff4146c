' Loads group records from groups.xml, typed by the groups.xsd schema, into the groupsds dataset
' and lists each row's GName in lbGroups. When OK is clicked, the selected names are joined into
' one "|"-separated string and dirtyFlag is set. The caller reads the result through getGNames and
' getChgd after the form closes, and should check getChgd first because Cancel leaves it False.
Option Strict On
Option Explicit On
Imports System.IO
Public Class frmSelGroups
    Dim gpsFile As String = "groups.xml"
    Dim gpsSchemaFile As String = "groups.xsd"
    Dim gNames As String = ""
    Dim uName As String = ""
    Dim gTotalCount As Integer = 0
    Dim newFlag As Boolean = False
    Dim dirtyFlag As Boolean = False

    Private Sub frmSelGroups_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbGroups.Items.Clear()
        Dim i As Integer
        Try
            groupsds.Clear()

            ' The schema is read before the data so the table and its GName column already exist
            ' and are typed when rows load, even if groups.xml is absent.
            groupsds.ReadXmlSchema(appPath & "\" & gpsSchemaFile)
            Dim fInfo As System.IO.FileInfo = New FileInfo(appPath & "\" & gpsFile)
            If fInfo.Exists Then
                groupsds.ReadXml(appPath & "\" & gpsFile)
            End If


            ' gTotalCount is set only when rows exist, so it stays 0 for a missing or empty file.
            If groupsds.Tables.Count > 0 AndAlso groupsds.Tables(0).Rows.Count > 0 Then
                gTotalCount = groupsds.Tables(0).Rows.Count
            End If
            For i = 0 To groupsds.Tables(0).Rows.Count - 1
                lbGroups.Items.Add(groupsds.Tables(0).Rows(i)("GName"))
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Analyst Data Exchange Address Book Startup Error")
        End Try

    End Sub
    Friend Property getGNames() As String
        Get
            Return gNames
        End Get
        Set(ByVal value As String)
            gNames = value
        End Set
    End Property
    Friend Property getChgd() As String
        Get
            ' The flag goes out as the string "True" or "False", and the setter needs a value
            ' CBool can parse.
            Return CStr(dirtyFlag)
        End Get
        Set(ByVal value As String)
            dirtyFlag = CBool(value)
        End Set
    End Property
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If lbGroups.SelectedItems.Count = 0 Then
            MsgBox("Please select one or more group names or click Cancel.", MsgBoxStyle.Information, "Analyst Data Exchange Address Book Startup Error")
            Exit Sub
        End If
        Dim i As Integer
        For i = 0 To lbGroups.SelectedItems.Count - 1

            Dim addStr As String = CStr(lbGroups.SelectedItems(i))
            gNames &= addStr & "|"
        Next
        ' Two selections "A" and "B" build "A|B|", and removing the last character gives "A|B".
        If gNames.Length > 0 Then gNames = gNames.Substring(0, gNames.Length - 1)
        dirtyFlag = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
