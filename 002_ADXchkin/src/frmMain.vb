Public Class frmMain

    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler fc.DownloadFileCompleted, AddressOf Me.DownloadComplete
        AddHandler fc.DownloadProgressChanged, AddressOf Me.ProgressChanged
        Dim prompt As String = ""
        appPath = Application.StartupPath
        Dim sVer As String = ""
        Dim cmode As String = ""
        Dim chkin As String = ""
        Try
            If Command() <> "" Then
                '10/27/22 - options should be separated by / and this is the command format ADXchkin <Upgrade Folder Path>/v 1. /b file
                'if more than one file needs to be upgraded, then these should be separated by spaces, as in /b file file2
                Dim newpth As String = Command()
                If newpth.IndexOf("/") > -1 Then
                    Dim params1() As String = newpth.Split("/")
                    Dim pctr As Integer = 0
                    appPath = Trim(params1(0))
                    For pctr = 1 To params1.Length - 1
                        If params1(pctr).StartsWith("b ") Then
                            cmode = Trim(params1(pctr).Substring(2))
                        End If
                        If params1(pctr).StartsWith("v ") Then
                            sVer = Trim(params1(pctr).Substring(2))
                        End If
                        If params1(pctr).StartsWith("chkin ") Then
                            chkin = Trim(params1(pctr).Substring(6))
                        End If
                        'do we have requirements of login and kg
                        If chkin.Length > 0 And sVer.Length > 0 And cmode.Length > 0 Then
                            Dim bid As Integer = 0
                            Dim HXcon1 As New wsfileservice1.adxchg


                            Me.ShowInTaskbar = True
                            Me.WindowState = FormWindowState.Normal
                            Dim checkVer As String = HXcon1.getADXUpgrade(chkin, sVer, cmode)
                            If checkVer.Length > 0 And checkVer.StartsWith(cmode) Then
                                'get version number and see if we have a patch to apply
                                Dim sBid As String = checkVer.Substring(3)
                                If IsNumeric(sBid) Then
                                    upgradeAvailable = checkVer
                                    bid = CInt(sBid)
                                End If
                            End If
                            If upgradeAvailable <> "none" Then
                                Me.Text = "Downloading Program Update"
                                'download exe and then check again for application updates - this time requesting a downloadable exe is passed were cmode =0
                                Dim retv As cReturn = getDownload(chkin, cmode, bid)
                                If retv.id = 1 Then
                                    Dim checkVer2 As String = HXcon1.chkADXAppUpgrade(chkin, "ADXchkin", appVer)
                                    If checkVer2 = "True" Then
                                        getDownload(chkin, cmode, 0)
                                    End If
                                    '2019 - have install run update.exe (not hidden) which runs until completed.  installer program should return a finish call?
                                    Dim filen As String = retv.text

                                    'and we wait until this exe program completes
                                    'kill Analyst
                                    Dim proc As Process()
                                    Dim p As Process
                                    proc = System.Diagnostics.Process.GetProcessesByName("Analyst32")
                                    For Each p In proc
                                        p.Kill()
                                        AnalystRestart = True
                                    Next
                                    Dim myfile As String = appPath & "\downloads\" & filen
                                    Dim fi As New System.IO.FileInfo(myfile)
                                    If fi.Exists Then
                                        ' 12/11/2020 - need to run as administrator with appropriate workarounds
                                        Dim startInfo As ProcessStartInfo
                                        startInfo = New ProcessStartInfo()
                                        startInfo.Verb = "runas"
                                        startInfo.FileName = myfile
                                        Try
                                            System.Diagnostics.Process.Start(startInfo)
                                        Catch ex As Exception
                                            AnalystRestart = False  ' if we get to this error, then we will not reopen analyst
                                            MsgBox("There was a problem with the downloaded install file: " & ex.Message, MsgBoxStyle.Information, "Analyst")
                                        End Try
                                    End If

                                    Dim proc2 As Process()
                                    proc2 = System.Diagnostics.Process.GetProcessesByName(IO.Path.GetFileNameWithoutExtension(filen))
                                    Do Until proc2.Count = 0
                                        Threading.Thread.Sleep(500)
                                        proc2 = System.Diagnostics.Process.GetProcessesByName(IO.Path.GetFileNameWithoutExtension(filen))
                                    Loop
                                    If AnalystRestart = True Then
                                        RerunAnalyst()
                                    End If
                                    Me.Close() ' Task complete
                                    Exit Sub
                                End If

                            End If
                        End If
                    Next
                Else
                    appPath = Command()
                End If
            End If
        Catch ex As Exception
            prompt = ex.Message
        End Try
        If prompt.Length > 0 Then
            MsgBox("Error: " & prompt, MsgBoxStyle.Exclamation, "ADX Startup Issue")
        End If

        'following loads add/edit address box on non connected mode or add new address and if so needed.
        '6/26/2013 - add on new type for starting directly in editing mode
        'call addressbook addview
        Dim addView As New Elnonix.frmMain
        'see if we have some type of address to edit?
        addView.addStr = ""
        addView.setPath = appPath
        addView.setType = False
        ' call addressbook addview with default values
        Try
            addView.ShowDialog()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "ADX Address Book Startup Error")
            Me.Close()
            Return
        End Try
        Me.Close()

    End Sub

    Private Function getDownload(ByVal strEadd As String, ByVal pword As String, ByVal bid As Integer) As cReturn
        Dim cr As New cReturn
        'for updates, we assume an overwrite copy - for now

        ' connect to transaction request to the dataexchange
        Me.Cursor = Cursors.WaitCursor
        ProgressBar.Value = 0
        Dim fName As String = ""
        If sendFilePath = "" Then
            fName = appPath
        Else
            fName = sendFilePath
        End If
        Dim filePath As String = fName & "\downloads\"
        Dim dnfolder As New IO.DirectoryInfo(filePath)
        'need to check for downloads folder
        If Not dnfolder.Exists Then
            dnfolder.Create()
        End If
        dnfolder = Nothing
        Dim lmsg As String = ""
        HXcon.Timeout = -1  '1/23/19 - set HXcon.Timeout to unlimited to avoid errors?
        'update file exists...now download chunk by chunk
        Dim byteBuffer() As Byte = Nothing
        Dim tsize As Integer = 0        'total transfer in bytes
        Dim cChunk As New wsfileservice2.cXFile
        Dim fcnt As Integer = 0
        Do While fcnt <= 10
            If fcnt < 10 Then ProgressBar.Value = (fcnt * 10) + 10
            Try
                cChunk = HXcon.GetADXUp(strEadd, pword, fcnt, bid)
                If fcnt = 0 Then
                    If cChunk.tbytes > 0 Then
                        ReDim byteBuffer(CInt(cChunk.tbytes - 1))
                        tsize = cChunk.bbytes
                    Else
                        tsize = 0 : cChunk.bbytes = 0   ' just end
                        Exit Do
                    End If
                End If
                If cChunk.bbytes > 0 Then byteBuffer = putChunk(byteBuffer, fcnt, tsize, cChunk.bbytes, cChunk.fbytes)
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                lmsg = "Error: " & ex.Message
                MsgBox("Error downloading test file: [" & ex.Message & "]", MsgBoxStyle.Information, "Analyst Data Exchange Download")
                Exit Do
            End Try
            fcnt += 1
        Loop
        If tsize > 0 Then
            'okay, write the chunk to the file and close.
            If filename.Length = 0 Then filename = cChunk.filename
            If bid = 0 Then
                filename = "ADXchkin.exe"
            End If
            If Write2File(filename, filePath, byteBuffer) = "" Then lmsg = "Error: Download Task Failed"
            cr.id = 1
            cr.text = filename
        Else
            lmsg = "Error: Download Task Failed"
        End If
        If lmsg.Length > 0 Then
            cr.id = 0
            cr.text = lmsg
        End If
        ProgressBar.Value = 0
        Me.Cursor = Cursors.Default
        Return cr
    End Function

    Private Function putChunk(ByVal byteBuffer() As Byte, ByVal fChunk As Integer, ByVal chunkSize As Integer, ByVal thisChunk As Integer, ByVal chunk() As Byte) As Byte()
        If fChunk < 10 Then
            For i As Integer = 0 To chunkSize - 1
                byteBuffer(((fChunk * chunkSize) + i)) = chunk(i)
            Next
        Else
            For i As Integer = 0 To chunk.Length - 1
                byteBuffer(((fChunk * chunkSize) + i)) = chunk(i)
            Next
        End If
        'return
        Return byteBuffer
    End Function

    Private Function Write2File(ByVal FileName As String, ByVal PathName As String, ByVal abytBuffer() As Byte) As String
        Dim retVal As String = ""
        Dim hFile As IO.FileStream = Nothing
        Dim sFilePath As String = PathName & FileName
        'check if path exists
        Dim checkDir As New System.IO.DirectoryInfo(PathName)
        If checkDir.Exists <> True Then
            Return retVal
        End If
        'check if file exists
        Dim fl As New System.IO.FileInfo(sFilePath)
        If fl.Exists = True Then
            fl.Delete()
        End If
        Try
            hFile = IO.File.OpenWrite(sFilePath)
            Dim size As Long = abytBuffer.Length
            hFile.Write(abytBuffer, 0, size)
        Catch ex As Exception
            Return ""
        Finally
            If hFile IsNot Nothing Then hFile.Close()
        End Try
        retVal = sFilePath
        Dim chkFile As New System.IO.FileInfo(sFilePath)
        If chkFile.Exists <> True Then
            retVal = ""
        Else
            If CInt(chkFile.Length) = 0 Then
                retVal = ""
            End If
        End If
        Return retVal
    End Function


    Public Sub ProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        If dlInprogWeekly = True Then
            ProgressBar.Value() = ProgressBar.Maximum
        Else
            ProgressBar.Value() = CInt(fc.Progress)
        End If
        ProgressBar.Refresh()
        Me.Refresh()
    End Sub

    Public Sub DownloadComplete(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        dlInprogress = False
        curDLFilename = LCase(curDLFilename)
        'Data fixes:  downloadable data set name on the master file - xdex files are now downloadable as .xde files per customer request for unzipping
        If curDLFilename.IndexOf("xdex") > -1 Then
            curDLFilename = curDLFilename.Replace("xdex", "xde")
        End If
        If curDLFilename.IndexOf("xtrendsx") > -1 Then
            curDLFilename = curDLFilename.Replace("xtrendsx", "xtrends")   ' do not want the x files to end up in Analyst directory or to be processed
        End If
        Dim dlFile As String = appPath & "\downloads\system\" & curDLFilename
        If curDLFileCMode = "Data" Then
            If curMode = "File" Then
                dlFile = appPath & "\downloads\data\" & curDLFilename
            Else
                dlFile = appPath & "\downloads\data\" & curDLFilename & ".zip"
            End If
        End If
        Dim mfo As New IO.FileInfo(dlFile)

        Try
            If mfo.Exists = True Then
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "XTrends Data Exchange File Download")
        End Try
        curDLFilename = ""
        curDLFileCMode = ""
    End Sub

    Private Function closeAnalyst() As Boolean
        'returns false if we do not close analyst because of user concerns or we cannot do so for a reason.
        Dim retVal As Boolean = True
        'kill Analyst
        Dim proc As Process()
        Dim p As Process
        Dim msg As String, title As String, type As MessageBoxButtons, response As DialogResult
        proc = Diagnostics.Process.GetProcessesByName("Analyst")
        For Each p In proc
            msg = "Analyst must now be closed to download and install an update.  Analyst Setup will automatically re-launch once your download is complete."
            title = "Warning - Analyst Must Be Closed to Download"
            type = MessageBoxButtons.OKCancel
            response = MessageBox.Show(msg, title, type)
            If response = Windows.Forms.DialogResult.Cancel Then
                retVal = False
            Else
                p.Kill()
            End If
        Next
        Return retVal
    End Function


    Private Sub RerunAnalyst()
        Try
            Process.Start("Analyst32")  '2/5/11
        Catch ex As Exception
            Dim proc As New Process
            proc.StartInfo.FileName = appPath & "\analyst32.exe"
            Try
                proc.Start()
            Catch e1 As Exception
                MsgBox("Analyst Data Exchange Error: " & e1.Message, MsgBoxStyle.Information, "Analyst Data Exchange")
            End Try
        End Try

    End Sub
    Dim appVer As String = "1.02"
    Dim appPath As String = ""
    Dim upgradeAvailable As String = "none"
    Dim curMode As String = "system"
    Dim AnalystRestart As Boolean = False
    Dim fc As New FileCopy()
    Dim dlInprogress As Boolean = False
    Dim dlInprogWeekly As Boolean = False
    Dim curDLFilename As String = ""
    Dim curDLFileNewName As String = ""
    Dim curDLFileCMode As String = ""
    Dim curDLFID As Integer = 0
    Dim AnalystDEServer As String = "http://www.files.example/HFileServ.asmx"
    Dim HXcon As New wsfileservice2.HFileServ
    Dim sendFilePath As String = ""
    Dim filename As String = ""

End Class
