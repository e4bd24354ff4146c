<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUser
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUser))
        Me.tbPhone = New System.Windows.Forms.TextBox()
        Me.lblPhone = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblDisplayMsg = New System.Windows.Forms.Label()
        Me.tbEName = New System.Windows.Forms.TextBox()
        Me.lblEmailName = New System.Windows.Forms.Label()
        Me.tbLName = New System.Windows.Forms.TextBox()
        Me.lblLastName = New System.Windows.Forms.Label()
        Me.tbFName = New System.Windows.Forms.TextBox()
        Me.lblFName = New System.Windows.Forms.Label()
        Me.lblStar = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbCompany = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdEditCompany = New System.Windows.Forms.Button()
        Me.lbGroups = New System.Windows.Forms.ListBox()
        Me.tbComments = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblGroupCount = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdEditGroups = New System.Windows.Forms.Button()
        Me.cmdExportGroups = New System.Windows.Forms.Button()
        Me.sfdExport = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'tbPhone
        '
        Me.tbPhone.Location = New System.Drawing.Point(131, 109)
        Me.tbPhone.Name = "tbPhone"
        Me.tbPhone.Size = New System.Drawing.Size(193, 20)
        Me.tbPhone.TabIndex = 4
        '
        'lblPhone
        '
        Me.lblPhone.AutoSize = True
        Me.lblPhone.Location = New System.Drawing.Point(30, 112)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(41, 13)
        Me.lblPhone.TabIndex = 25
        Me.lblPhone.Text = "Phone:"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(249, 356)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(168, 356)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblDisplayMsg
        '
        Me.lblDisplayMsg.Location = New System.Drawing.Point(30, 9)
        Me.lblDisplayMsg.Name = "lblDisplayMsg"
        Me.lblDisplayMsg.Size = New System.Drawing.Size(108, 17)
        Me.lblDisplayMsg.TabIndex = 24
        Me.lblDisplayMsg.Text = "Required Fields"
        '
        'tbEName
        '
        Me.tbEName.Location = New System.Drawing.Point(131, 83)
        Me.tbEName.Name = "tbEName"
        Me.tbEName.Size = New System.Drawing.Size(193, 20)
        Me.tbEName.TabIndex = 3
        '
        'lblEmailName
        '
        Me.lblEmailName.AutoSize = True
        Me.lblEmailName.Location = New System.Drawing.Point(30, 86)
        Me.lblEmailName.Name = "lblEmailName"
        Me.lblEmailName.Size = New System.Drawing.Size(76, 13)
        Me.lblEmailName.TabIndex = 23
        Me.lblEmailName.Text = "Email Address:"
        '
        'tbLName
        '
        Me.tbLName.Location = New System.Drawing.Point(131, 58)
        Me.tbLName.Name = "tbLName"
        Me.tbLName.Size = New System.Drawing.Size(193, 20)
        Me.tbLName.TabIndex = 2
        '
        'lblLastName
        '
        Me.lblLastName.AutoSize = True
        Me.lblLastName.Location = New System.Drawing.Point(30, 60)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(61, 13)
        Me.lblLastName.TabIndex = 20
        Me.lblLastName.Text = "Last Name:"
        '
        'tbFName
        '
        Me.tbFName.Location = New System.Drawing.Point(131, 32)
        Me.tbFName.Name = "tbFName"
        Me.tbFName.Size = New System.Drawing.Size(193, 20)
        Me.tbFName.TabIndex = 1
        '
        'lblFName
        '
        Me.lblFName.AutoSize = True
        Me.lblFName.Location = New System.Drawing.Point(30, 34)
        Me.lblFName.Name = "lblFName"
        Me.lblFName.Size = New System.Drawing.Size(60, 13)
        Me.lblFName.TabIndex = 22
        Me.lblFName.Text = "First Name:"
        '
        'lblStar
        '
        Me.lblStar.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStar.ForeColor = System.Drawing.Color.Chocolate
        Me.lblStar.Location = New System.Drawing.Point(9, 7)
        Me.lblStar.Name = "lblStar"
        Me.lblStar.Size = New System.Drawing.Size(14, 13)
        Me.lblStar.TabIndex = 26
        Me.lblStar.Text = "*"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Chocolate
        Me.Label1.Location = New System.Drawing.Point(9, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "*"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Chocolate
        Me.Label2.Location = New System.Drawing.Point(9, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "*"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Chocolate
        Me.Label3.Location = New System.Drawing.Point(9, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(14, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "*"
        '
        'tbCompany
        '
        Me.tbCompany.Location = New System.Drawing.Point(131, 135)
        Me.tbCompany.Name = "tbCompany"
        Me.tbCompany.ReadOnly = True
        Me.tbCompany.Size = New System.Drawing.Size(193, 20)
        Me.tbCompany.TabIndex = 30
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(30, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "Company:"
        '
        'cmdEditCompany
        '
        Me.cmdEditCompany.Location = New System.Drawing.Point(330, 133)
        Me.cmdEditCompany.Name = "cmdEditCompany"
        Me.cmdEditCompany.Size = New System.Drawing.Size(47, 23)
        Me.cmdEditCompany.TabIndex = 5
        Me.cmdEditCompany.Text = "Edit"
        Me.cmdEditCompany.UseVisualStyleBackColor = True
        '
        'lbGroups
        '
        Me.lbGroups.FormattingEnabled = True
        Me.lbGroups.Location = New System.Drawing.Point(131, 161)
        Me.lbGroups.Name = "lbGroups"
        Me.lbGroups.Size = New System.Drawing.Size(193, 108)
        Me.lbGroups.Sorted = True
        Me.lbGroups.TabIndex = 33
        '
        'tbComments
        '
        Me.tbComments.Location = New System.Drawing.Point(131, 275)
        Me.tbComments.Multiline = True
        Me.tbComments.Name = "tbComments"
        Me.tbComments.Size = New System.Drawing.Size(193, 71)
        Me.tbComments.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(30, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Groups:"
        '
        'lblGroupCount
        '
        Me.lblGroupCount.AutoSize = True
        Me.lblGroupCount.Location = New System.Drawing.Point(80, 164)
        Me.lblGroupCount.Name = "lblGroupCount"
        Me.lblGroupCount.Size = New System.Drawing.Size(13, 13)
        Me.lblGroupCount.TabIndex = 36
        Me.lblGroupCount.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(30, 275)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Comments:"
        '
        'cmdEditGroups
        '
        Me.cmdEditGroups.Location = New System.Drawing.Point(330, 188)
        Me.cmdEditGroups.Name = "cmdEditGroups"
        Me.cmdEditGroups.Size = New System.Drawing.Size(47, 23)
        Me.cmdEditGroups.TabIndex = 6
        Me.cmdEditGroups.Text = "Edit"
        Me.cmdEditGroups.UseVisualStyleBackColor = True
        '
        'cmdExportGroups
        '
        Me.cmdExportGroups.Location = New System.Drawing.Point(330, 217)
        Me.cmdExportGroups.Name = "cmdExportGroups"
        Me.cmdExportGroups.Size = New System.Drawing.Size(47, 23)
        Me.cmdExportGroups.TabIndex = 8
        Me.cmdExportGroups.Text = "Export"
        Me.cmdExportGroups.UseVisualStyleBackColor = True
        '
        'sfdExport
        '
        Me.sfdExport.DefaultExt = "cvs"
        '
        'frmUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(389, 391)
        Me.Controls.Add(Me.cmdExportGroups)
        Me.Controls.Add(Me.cmdEditGroups)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblGroupCount)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbComments)
        Me.Controls.Add(Me.lbGroups)
        Me.Controls.Add(Me.cmdEditCompany)
        Me.Controls.Add(Me.tbCompany)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblStar)
        Me.Controls.Add(Me.tbPhone)
        Me.Controls.Add(Me.lblPhone)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblDisplayMsg)
        Me.Controls.Add(Me.tbEName)
        Me.Controls.Add(Me.lblEmailName)
        Me.Controls.Add(Me.tbLName)
        Me.Controls.Add(Me.lblLastName)
        Me.Controls.Add(Me.tbFName)
        Me.Controls.Add(Me.lblFName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUser"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Contact"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbPhone As TextBox
    Friend WithEvents lblPhone As Label
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents lblDisplayMsg As Label
    Friend WithEvents tbEName As TextBox
    Friend WithEvents lblEmailName As Label
    Friend WithEvents tbLName As TextBox
    Friend WithEvents lblLastName As Label
    Friend WithEvents tbFName As TextBox
    Friend WithEvents lblFName As Label
    Friend WithEvents lblStar As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents tbCompany As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cmdEditCompany As Button
    Friend WithEvents lbGroups As ListBox
    Friend WithEvents tbComments As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents lblGroupCount As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents cmdEditGroups As Button
    Friend WithEvents cmdExportGroups As Button
    Friend WithEvents sfdExport As SaveFileDialog
End Class
