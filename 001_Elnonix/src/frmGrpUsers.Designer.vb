<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGrpUsers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGrpUsers))
        Me.lblSelContacts = New System.Windows.Forms.Label()
        Me.cmdDropContact = New System.Windows.Forms.Button()
        Me.cmdAddContact = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lbSelected = New System.Windows.Forms.ListBox()
        Me.lblContactCount = New System.Windows.Forms.Label()
        Me.fgAvailContacts = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.lblFilterCompany = New System.Windows.Forms.Label()
        Me.cbCompany = New System.Windows.Forms.ComboBox()
        Me.lblAvail = New System.Windows.Forms.Label()
        Me.lblGName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbFind = New System.Windows.Forms.TextBox()
        Me.cmdFind = New System.Windows.Forms.Button()
        CType(Me.fgAvailContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSelContacts
        '
        Me.lblSelContacts.AutoSize = True
        Me.lblSelContacts.Location = New System.Drawing.Point(646, 44)
        Me.lblSelContacts.Name = "lblSelContacts"
        Me.lblSelContacts.Size = New System.Drawing.Size(106, 13)
        Me.lblSelContacts.TabIndex = 48
        Me.lblSelContacts.Text = "Selected Contacts: 0"
        '
        'cmdDropContact
        '
        Me.cmdDropContact.Location = New System.Drawing.Point(565, 145)
        Me.cmdDropContact.Name = "cmdDropContact"
        Me.cmdDropContact.Size = New System.Drawing.Size(72, 23)
        Me.cmdDropContact.TabIndex = 4
        Me.cmdDropContact.Text = "<< Remove"
        Me.cmdDropContact.UseVisualStyleBackColor = True
        '
        'cmdAddContact
        '
        Me.cmdAddContact.Location = New System.Drawing.Point(565, 105)
        Me.cmdAddContact.Name = "cmdAddContact"
        Me.cmdAddContact.Size = New System.Drawing.Size(72, 23)
        Me.cmdAddContact.TabIndex = 3
        Me.cmdAddContact.Text = "Add >>"
        Me.cmdAddContact.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(767, 395)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 6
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
        Me.lbSelected.TabIndex = 5
        '
        'lblContactCount
        '
        Me.lblContactCount.AutoSize = True
        Me.lblContactCount.Location = New System.Drawing.Point(16, 39)
        Me.lblContactCount.Name = "lblContactCount"
        Me.lblContactCount.Size = New System.Drawing.Size(58, 13)
        Me.lblContactCount.TabIndex = 50
        Me.lblContactCount.Text = "0 Contacts"
        '
        'fgAvailContacts
        '
        Me.fgAvailContacts.AllowEditing = False
        Me.fgAvailContacts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fgAvailContacts.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.fgAvailContacts.ColumnInfo = "10,1,0,0,0,85,Columns:0{Width:28;Visible:False;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.fgAvailContacts.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgAvailContacts.Location = New System.Drawing.Point(12, 58)
        Me.fgAvailContacts.Name = "fgAvailContacts"
        Me.fgAvailContacts.Rows.DefaultSize = 17
        Me.fgAvailContacts.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.fgAvailContacts.Size = New System.Drawing.Size(547, 357)
        Me.fgAvailContacts.StyleInfo = resources.GetString("fgAvailContacts.StyleInfo")
        Me.fgAvailContacts.TabIndex = 1
        '
        'lblFilterCompany
        '
        Me.lblFilterCompany.AutoSize = True
        Me.lblFilterCompany.Location = New System.Drawing.Point(410, 15)
        Me.lblFilterCompany.Name = "lblFilterCompany"
        Me.lblFilterCompany.Size = New System.Drawing.Size(135, 13)
        Me.lblFilterCompany.TabIndex = 52
        Me.lblFilterCompany.Text = "Filter Contacts by Company"
        '
        'cbCompany
        '
        Me.cbCompany.FormattingEnabled = True
        Me.cbCompany.Location = New System.Drawing.Point(412, 31)
        Me.cbCompany.MaxDropDownItems = 12
        Me.cbCompany.Name = "cbCompany"
        Me.cbCompany.Size = New System.Drawing.Size(147, 21)
        Me.cbCompany.Sorted = True
        Me.cbCompany.TabIndex = 2
        '
        'lblAvail
        '
        Me.lblAvail.AutoSize = True
        Me.lblAvail.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvail.Location = New System.Drawing.Point(15, 9)
        Me.lblAvail.Name = "lblAvail"
        Me.lblAvail.Size = New System.Drawing.Size(86, 24)
        Me.lblAvail.TabIndex = 53
        Me.lblAvail.Text = "Available"
        '
        'lblGName
        '
        Me.lblGName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGName.Location = New System.Drawing.Point(645, 9)
        Me.lblGName.Name = "lblGName"
        Me.lblGName.Size = New System.Drawing.Size(197, 24)
        Me.lblGName.TabIndex = 54
        Me.lblGName.Text = "Group"
        Me.lblGName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(191, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Search For:"
        '
        'tbFind
        '
        Me.tbFind.Location = New System.Drawing.Point(194, 31)
        Me.tbFind.Name = "tbFind"
        Me.tbFind.Size = New System.Drawing.Size(147, 20)
        Me.tbFind.TabIndex = 55
        '
        'cmdFind
        '
        Me.cmdFind.Location = New System.Drawing.Point(347, 29)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(41, 23)
        Me.cmdFind.TabIndex = 56
        Me.cmdFind.Text = "Find"
        Me.cmdFind.UseVisualStyleBackColor = True
        '
        'frmGrpUsers
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(844, 423)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbFind)
        Me.Controls.Add(Me.cmdFind)
        Me.Controls.Add(Me.lblGName)
        Me.Controls.Add(Me.lblAvail)
        Me.Controls.Add(Me.lblFilterCompany)
        Me.Controls.Add(Me.cbCompany)
        Me.Controls.Add(Me.lblContactCount)
        Me.Controls.Add(Me.fgAvailContacts)
        Me.Controls.Add(Me.lblSelContacts)
        Me.Controls.Add(Me.cmdDropContact)
        Me.Controls.Add(Me.cmdAddContact)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lbSelected)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGrpUsers"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Contacts in Group"
        CType(Me.fgAvailContacts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSelContacts As System.Windows.Forms.Label
    Friend WithEvents cmdDropContact As System.Windows.Forms.Button
    Friend WithEvents cmdAddContact As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lbSelected As System.Windows.Forms.ListBox
    Friend WithEvents lblContactCount As Label
    Friend WithEvents fgAvailContacts As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblFilterCompany As System.Windows.Forms.Label
    Friend WithEvents cbCompany As System.Windows.Forms.ComboBox
    Friend WithEvents lblAvail As System.Windows.Forms.Label
    Friend WithEvents lblGName As System.Windows.Forms.Label
    Friend WithEvents Label2 As Label
    Friend WithEvents tbFind As TextBox
    Friend WithEvents cmdFind As Button
End Class
