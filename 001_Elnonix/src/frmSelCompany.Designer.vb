<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelCompany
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelCompany))
        Me.lbCompany = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblDisplayMsg = New System.Windows.Forms.Label()
        Me.tbCName = New System.Windows.Forms.TextBox()
        Me.lblCName = New System.Windows.Forms.Label()
        Me.cmdAddCompany = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbCompany
        '
        Me.lbCompany.FormattingEnabled = True
        Me.lbCompany.Location = New System.Drawing.Point(90, 43)
        Me.lbCompany.Name = "lbCompany"
        Me.lbCompany.Size = New System.Drawing.Size(193, 225)
        Me.lbCompany.Sorted = True
        Me.lbCompany.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Available:"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(208, 315)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(127, 315)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblDisplayMsg
        '
        Me.lblDisplayMsg.Location = New System.Drawing.Point(12, 6)
        Me.lblDisplayMsg.Name = "lblDisplayMsg"
        Me.lblDisplayMsg.Size = New System.Drawing.Size(325, 34)
        Me.lblDisplayMsg.TabIndex = 36
        Me.lblDisplayMsg.Text = "Select from available companies or enter a new one."
        Me.lblDisplayMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tbCName
        '
        Me.tbCName.Location = New System.Drawing.Point(90, 280)
        Me.tbCName.Name = "tbCName"
        Me.tbCName.Size = New System.Drawing.Size(193, 20)
        Me.tbCName.TabIndex = 2
        '
        'lblCName
        '
        Me.lblCName.AutoSize = True
        Me.lblCName.Location = New System.Drawing.Point(23, 283)
        Me.lblCName.Name = "lblCName"
        Me.lblCName.Size = New System.Drawing.Size(63, 13)
        Me.lblCName.TabIndex = 39
        Me.lblCName.Text = "New Name:"
        '
        'cmdAddCompany
        '
        Me.cmdAddCompany.Location = New System.Drawing.Point(292, 278)
        Me.cmdAddCompany.Name = "cmdAddCompany"
        Me.cmdAddCompany.Size = New System.Drawing.Size(45, 23)
        Me.cmdAddCompany.TabIndex = 3
        Me.cmdAddCompany.Text = "Add"
        Me.cmdAddCompany.UseVisualStyleBackColor = True
        '
        'frmSelCompany
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(347, 350)
        Me.Controls.Add(Me.cmdAddCompany)
        Me.Controls.Add(Me.tbCName)
        Me.Controls.Add(Me.lblCName)
        Me.Controls.Add(Me.lbCompany)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblDisplayMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelCompany"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Company or Add New Company"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbCompany As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblDisplayMsg As System.Windows.Forms.Label
    Friend WithEvents tbCName As System.Windows.Forms.TextBox
    Friend WithEvents lblCName As System.Windows.Forms.Label
    Friend WithEvents cmdAddCompany As System.Windows.Forms.Button
End Class
