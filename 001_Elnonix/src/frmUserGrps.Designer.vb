<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserGrps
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserGrps))
        Me.lbGroups = New System.Windows.Forms.ListBox()
        Me.lbSelected = New System.Windows.Forms.ListBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdAddGrp = New System.Windows.Forms.Button()
        Me.cmdDrop = New System.Windows.Forms.Button()
        Me.tbGName = New System.Windows.Forms.TextBox()
        Me.lblFName = New System.Windows.Forms.Label()
        Me.cmdNewGroup = New System.Windows.Forms.Button()
        Me.lblAGroups = New System.Windows.Forms.Label()
        Me.lblSGroups = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbGroups
        '
        Me.lbGroups.FormattingEnabled = True
        Me.lbGroups.Location = New System.Drawing.Point(12, 57)
        Me.lbGroups.Name = "lbGroups"
        Me.lbGroups.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbGroups.Size = New System.Drawing.Size(193, 225)
        Me.lbGroups.Sorted = True
        Me.lbGroups.TabIndex = 3
        '
        'lbSelected
        '
        Me.lbSelected.FormattingEnabled = True
        Me.lbSelected.Location = New System.Drawing.Point(304, 57)
        Me.lbSelected.Name = "lbSelected"
        Me.lbSelected.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbSelected.Size = New System.Drawing.Size(193, 225)
        Me.lbSelected.Sorted = True
        Me.lbSelected.TabIndex = 6
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(422, 294)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdAddGrp
        '
        Me.cmdAddGrp.Location = New System.Drawing.Point(216, 105)
        Me.cmdAddGrp.Name = "cmdAddGrp"
        Me.cmdAddGrp.Size = New System.Drawing.Size(72, 23)
        Me.cmdAddGrp.TabIndex = 4
        Me.cmdAddGrp.Text = "Add >>"
        Me.cmdAddGrp.UseVisualStyleBackColor = True
        '
        'cmdDrop
        '
        Me.cmdDrop.Location = New System.Drawing.Point(216, 145)
        Me.cmdDrop.Name = "cmdDrop"
        Me.cmdDrop.Size = New System.Drawing.Size(72, 23)
        Me.cmdDrop.TabIndex = 5
        Me.cmdDrop.Text = "<< Remove"
        Me.cmdDrop.UseVisualStyleBackColor = True
        '
        'tbGName
        '
        Me.tbGName.Location = New System.Drawing.Point(234, 12)
        Me.tbGName.Name = "tbGName"
        Me.tbGName.Size = New System.Drawing.Size(151, 20)
        Me.tbGName.TabIndex = 1
        '
        'lblFName
        '
        Me.lblFName.AutoSize = True
        Me.lblFName.Location = New System.Drawing.Point(133, 15)
        Me.lblFName.Name = "lblFName"
        Me.lblFName.Size = New System.Drawing.Size(95, 13)
        Me.lblFName.TabIndex = 40
        Me.lblFName.Text = "New Group Name:"
        '
        'cmdNewGroup
        '
        Me.cmdNewGroup.Location = New System.Drawing.Point(391, 10)
        Me.cmdNewGroup.Name = "cmdNewGroup"
        Me.cmdNewGroup.Size = New System.Drawing.Size(72, 23)
        Me.cmdNewGroup.TabIndex = 2
        Me.cmdNewGroup.Text = "Add"
        Me.cmdNewGroup.UseVisualStyleBackColor = True
        '
        'lblAGroups
        '
        Me.lblAGroups.AutoSize = True
        Me.lblAGroups.Location = New System.Drawing.Point(9, 41)
        Me.lblAGroups.Name = "lblAGroups"
        Me.lblAGroups.Size = New System.Drawing.Size(62, 13)
        Me.lblAGroups.TabIndex = 42
        Me.lblAGroups.Text = "Available: 0"
        '
        'lblSGroups
        '
        Me.lblSGroups.AutoSize = True
        Me.lblSGroups.Location = New System.Drawing.Point(301, 41)
        Me.lblSGroups.Name = "lblSGroups"
        Me.lblSGroups.Size = New System.Drawing.Size(61, 13)
        Me.lblSGroups.TabIndex = 43
        Me.lblSGroups.Text = "Selected: 0"
        '
        'frmUserGrps
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(509, 329)
        Me.Controls.Add(Me.lblSGroups)
        Me.Controls.Add(Me.lblAGroups)
        Me.Controls.Add(Me.cmdNewGroup)
        Me.Controls.Add(Me.tbGName)
        Me.Controls.Add(Me.lblFName)
        Me.Controls.Add(Me.cmdDrop)
        Me.Controls.Add(Me.cmdAddGrp)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lbSelected)
        Me.Controls.Add(Me.lbGroups)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUserGrps"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit User Groups"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbGroups As System.Windows.Forms.ListBox
    Friend WithEvents lbSelected As System.Windows.Forms.ListBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdAddGrp As System.Windows.Forms.Button
    Friend WithEvents cmdDrop As System.Windows.Forms.Button
    Friend WithEvents tbGName As System.Windows.Forms.TextBox
    Friend WithEvents lblFName As System.Windows.Forms.Label
    Friend WithEvents cmdNewGroup As System.Windows.Forms.Button
    Friend WithEvents lblAGroups As System.Windows.Forms.Label
    Friend WithEvents lblSGroups As System.Windows.Forms.Label
End Class
