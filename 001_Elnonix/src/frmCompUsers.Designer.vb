<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompUsers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompUsers))
        Me.lblCompanyContactCount = New System.Windows.Forms.Label()
        Me.fgAvailContacts = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lblSelContacts = New System.Windows.Forms.Label()
        Me.cmdDropContact = New System.Windows.Forms.Button()
        Me.cmdAddContact = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lbSelected = New System.Windows.Forms.ListBox()
        Me.lblCName = New System.Windows.Forms.Label()
        Me.lblAvail = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbFind = New System.Windows.Forms.TextBox()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.fgAvailContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCompanyContactCount
        '
        Me.lblCompanyContactCount.AutoSize = True
        Me.lblCompanyContactCount.Location = New System.Drawing.Point(16, 41)
        Me.lblCompanyContactCount.Name = "lblCompanyContactCount"
        Me.lblCompanyContactCount.Size = New System.Drawing.Size(58, 13)
        Me.lblCompanyContactCount.TabIndex = 57
        Me.lblCompanyContactCount.Text = "0 Contacts"
        '
        'fgAvailContacts
        '
        Me.fgAvailContacts.AllowEditing = False
        Me.fgAvailContacts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.fgAvailContacts.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.fgAvailContacts.ColumnInfo = "10,1,0,0,0,85,Columns:0{Width:28;Visible:False;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.fgAvailContacts.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgAvailContacts.Location = New System.Drawing.Point(12, 60)
        Me.fgAvailContacts.Name = "fgAvailContacts"
        Me.fgAvailContacts.Rows.DefaultSize = 17
        Me.fgAvailContacts.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.fgAvailContacts.Size = New System.Drawing.Size(553, 334)
        Me.fgAvailContacts.StyleInfo = resources.GetString("fgAvailContacts.StyleInfo")
        Me.fgAvailContacts.TabIndex = 1
        '
        'lblSelContacts
        '
        Me.lblSelContacts.AutoSize = True
        Me.lblSelContacts.Location = New System.Drawing.Point(646, 44)
        Me.lblSelContacts.Name = "lblSelContacts"
        Me.lblSelContacts.Size = New System.Drawing.Size(106, 13)
        Me.lblSelContacts.TabIndex = 55
        Me.lblSelContacts.Text = "Selected Contacts: 0"
        '
        'cmdDropContact
        '
        Me.cmdDropContact.Location = New System.Drawing.Point(571, 148)
        Me.cmdDropContact.Name = "cmdDropContact"
        Me.cmdDropContact.Size = New System.Drawing.Size(72, 23)
        Me.cmdDropContact.TabIndex = 3
        Me.cmdDropContact.Text = "<< Remove"
        Me.cmdDropContact.UseVisualStyleBackColor = True
        '
        'cmdAddContact
        '
        Me.cmdAddContact.Location = New System.Drawing.Point(571, 104)
        Me.cmdAddContact.Name = "cmdAddContact"
        Me.cmdAddContact.Size = New System.Drawing.Size(72, 23)
        Me.cmdAddContact.TabIndex = 2
        Me.cmdAddContact.Text = "Add >>"
        Me.cmdAddContact.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(767, 395)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lbSelected
        '
        Me.lbSelected.FormattingEnabled = True
        Me.lbSelected.Location = New System.Drawing.Point(649, 60)
        Me.lbSelected.Name = "lbSelected"
        Me.lbSelected.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbSelected.Size = New System.Drawing.Size(193, 329)
        Me.lbSelected.Sorted = True
        Me.lbSelected.TabIndex = 4
        '
        'lblCName
        '
        Me.lblCName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCName.Location = New System.Drawing.Point(645, 9)
        Me.lblCName.Name = "lblCName"
        Me.lblCName.Size = New System.Drawing.Size(197, 24)
        Me.lblCName.TabIndex = 59
        Me.lblCName.Text = "Company"
        Me.lblCName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAvail
        '
        Me.lblAvail.AutoSize = True
        Me.lblAvail.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvail.Location = New System.Drawing.Point(12, 9)
        Me.lblAvail.Name = "lblAvail"
        Me.lblAvail.Size = New System.Drawing.Size(86, 24)
        Me.lblAvail.TabIndex = 58
        Me.lblAvail.Text = "Available"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(193, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Search For:"
        '
        'tbFind
        '
        Me.tbFind.Location = New System.Drawing.Point(194, 31)
        Me.tbFind.Name = "tbFind"
        Me.tbFind.Size = New System.Drawing.Size(147, 20)
        Me.tbFind.TabIndex = 60
        '
        'cmdFind
        '
        Me.cmdFind.Location = New System.Drawing.Point(347, 29)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(41, 23)
        Me.cmdFind.TabIndex = 61
        Me.cmdFind.Text = "Find"
        Me.cmdFind.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 400)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(420, 13)
        Me.Label1.TabIndex = 63
        Me.Label1.Text = "Contacts already assigned to a company do not show up in this list of available co" & _
    "ntacts"
        '
        'frmCompUsers
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(843, 419)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbFind)
        Me.Controls.Add(Me.cmdFind)
        Me.Controls.Add(Me.lblCName)
        Me.Controls.Add(Me.lblAvail)
        Me.Controls.Add(Me.lblCompanyContactCount)
        Me.Controls.Add(Me.fgAvailContacts)
        Me.Controls.Add(Me.lblSelContacts)
        Me.Controls.Add(Me.cmdDropContact)
        Me.Controls.Add(Me.cmdAddContact)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lbSelected)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCompUsers"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit  Users in Company"
        CType(Me.fgAvailContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCompanyContactCount As System.Windows.Forms.Label
    Friend WithEvents fgAvailContacts As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblSelContacts As System.Windows.Forms.Label
    Friend WithEvents cmdDropContact As System.Windows.Forms.Button
    Friend WithEvents cmdAddContact As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lbSelected As System.Windows.Forms.ListBox
    Friend WithEvents lblCName As System.Windows.Forms.Label
    Friend WithEvents lblAvail As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbFind As System.Windows.Forms.TextBox
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
