<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutForm2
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

    Friend WithEvents LayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ProductNameLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents CompanyNameLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CopyrightLabel As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm2))
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ProductNameLabel = New System.Windows.Forms.Label()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.CopyrightLabel = New System.Windows.Forms.Label()
        Me.CompanyNameLabel = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.LegalTextBox = New System.Windows.Forms.TextBox()
        Me.FooterLeftPictureBox = New System.Windows.Forms.PictureBox()
        Me.FooterRightPictureBox = New System.Windows.Forms.PictureBox()
        Me.FooterLeftLabel = New System.Windows.Forms.Label()
        Me.WebsiteLabel = New System.Windows.Forms.Label()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.DetailLabelOne = New System.Windows.Forms.Label()
        Me.DetailLabelTwo = New System.Windows.Forms.Label()
        Me.ContactLabel = New System.Windows.Forms.Label()
        Me.LayoutPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FooterLeftPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FooterRightPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutPanel
        '
        Me.LayoutPanel.ColumnCount = 2
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 3.0!))
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 97.0!))
        Me.LayoutPanel.Controls.Add(Me.ProductNameLabel, 1, 0)
        Me.LayoutPanel.Controls.Add(Me.VersionLabel, 1, 1)
        Me.LayoutPanel.Controls.Add(Me.CopyrightLabel, 1, 2)
        Me.LayoutPanel.Controls.Add(Me.CompanyNameLabel, 1, 3)
        Me.LayoutPanel.Controls.Add(Me.DescriptionTextBox, 1, 4)
        Me.LayoutPanel.Location = New System.Drawing.Point(12, 147)
        Me.LayoutPanel.Name = StringLookup.GetString("k^]SZs^FPJKo^QZS")
        Me.LayoutPanel.RowCount = 6
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 59.5!))
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 0.5!))
        Me.LayoutPanel.Size = New System.Drawing.Size(221, 157)
        Me.LayoutPanel.TabIndex = 0
        '
        'ProductNameLabel
        '
        Me.ProductNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductNameLabel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ProductNameLabel.Location = New System.Drawing.Point(12, 0)
        Me.ProductNameLabel.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.ProductNameLabel.MaximumSize = New System.Drawing.Size(0, 17)
        Me.ProductNameLabel.Name = StringLookup.GetString("s^]ZSoMP[J\Kq^RZ")
        Me.ProductNameLabel.Size = New System.Drawing.Size(206, 15)
        Me.ProductNameLabel.TabIndex = 0
        Me.ProductNameLabel.Text = StringLookup.GetString("qPRZ" & ChrW(31) & "OMP[PKKP")
        Me.ProductNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VersionLabel
        '
        Me.VersionLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VersionLabel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.VersionLabel.Location = New System.Drawing.Point(12, 15)
        Me.VersionLabel.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.VersionLabel.MaximumSize = New System.Drawing.Size(0, 17)
        Me.VersionLabel.Name = "labelVersion"
        Me.VersionLabel.Size = New System.Drawing.Size(206, 15)
        Me.VersionLabel.TabIndex = 0
        Me.VersionLabel.Text = "\.[Pr"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CopyrightLabel
        '
        Me.CopyrightLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CopyrightLabel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.CopyrightLabel.Location = New System.Drawing.Point(12, 30)
        Me.CopyrightLabel.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.CopyrightLabel.MaximumSize = New System.Drawing.Size(0, 17)
        Me.CopyrightLabel.Name = "labelCompanyName"
        Me.CopyrightLabel.Size = New System.Drawing.Size(206, 15)
        Me.CopyrightLabel.TabIndex = 0
        Me.CopyrightLabel.Text = StringLookup.GetString("G")
        Me.CopyrightLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CompanyNameLabel
        '
        Me.CompanyNameLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompanyNameLabel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.CompanyNameLabel.Location = New System.Drawing.Point(12, 45)
        Me.CompanyNameLabel.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.CompanyNameLabel.MaximumSize = New System.Drawing.Size(0, 17)
        Me.CompanyNameLabel.Name = StringLookup.GetString("s^]ZS|PRO^QFq^RZ")
        Me.CompanyNameLabel.Size = New System.Drawing.Size(206, 15)
        Me.CompanyNameLabel.TabIndex = 0
        Me.CompanyNameLabel.Text = "\.^ZS|PRO^QFq^RZ"
        Me.CompanyNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DescriptionTextBox.Location = New System.Drawing.Point(12, 63)
        Me.DescriptionTextBox.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Name = StringLookup.GetString("kZGK}PG{ZL\MVOKVPQ")
        Me.DescriptionTextBox.ReadOnly = True
        Me.DescriptionTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.DescriptionTextBox.Size = New System.Drawing.Size(192, 87)
        Me.DescriptionTextBox.TabIndex = 0
        Me.DescriptionTextBox.TabStop = False
        Me.DescriptionTextBox.Text = StringLookup.GetString("{ZL\MVOKVPQ" & ChrW(5) & "2525" & ChrW(23) & "[ZL\MVOKVPQ" & ChrW(17) & ChrW(22))
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.Image = CType(resources.GetObject(StringLookup.GetString("sPXPoV\KJMZ}PG" & ChrW(17) & "vR^XZ")), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(12, 12)
        Me.LogoPictureBox.Name = StringLookup.GetString("sPXPoV\KJMZ}PG")
        Me.LogoPictureBox.Size = New System.Drawing.Size(311, 56)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OkButton.Location = New System.Drawing.Point(389, 326)
        Me.OkButton.Name = StringLookup.GetString("pt}JKKPQ")
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = StringLookup.GetString(ChrW(25) & "pt")
        '
        'LegalTextBox
        '
        Me.LegalTextBox.Location = New System.Drawing.Point(255, 163)
        Me.LegalTextBox.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.LegalTextBox.Multiline = True
        Me.LegalTextBox.Name = StringLookup.GetString("kZGK}PG" & ChrW(14))
        Me.LegalTextBox.ReadOnly = True
        Me.LegalTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.LegalTextBox.Size = New System.Drawing.Size(209, 135)
        Me.LegalTextBox.TabIndex = 1
        Me.LegalTextBox.TabStop = False
        Me.LegalTextBox.Text = StringLookup.GetString("sV\ZQLZ")
        '
        'FooterLeftPictureBox
        '
        Me.FooterLeftPictureBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FooterLeftPictureBox.Image = CType(resources.GetObject(StringLookup.GetString("oV\KJMZ}PG" & ChrW(14) & ChrW(17) & "vR^XZ")), System.Drawing.Image)
        Me.FooterLeftPictureBox.Location = New System.Drawing.Point(24, 309)
        Me.FooterLeftPictureBox.Name = StringLookup.GetString("oV\KJMZ}PG" & ChrW(14))
        Me.FooterLeftPictureBox.Size = New System.Drawing.Size(131, 38)
        Me.FooterLeftPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.FooterLeftPictureBox.TabIndex = 2
        Me.FooterLeftPictureBox.TabStop = False
        '
        'FooterRightPictureBox
        '
        Me.FooterRightPictureBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FooterRightPictureBox.Image = CType(resources.GetObject(StringLookup.GetString("oV\KJMZ}PG" & ChrW(13) & ChrW(17) & "vR^XZ")), System.Drawing.Image)
        Me.FooterRightPictureBox.Location = New System.Drawing.Point(201, 309)
        Me.FooterRightPictureBox.Name = StringLookup.GetString("oV\KJMZ}PG" & ChrW(13))
        Me.FooterRightPictureBox.Size = New System.Drawing.Size(140, 48)
        Me.FooterRightPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.FooterRightPictureBox.TabIndex = 3
        Me.FooterRightPictureBox.TabStop = False
        '
        'FooterLeftLabel
        '
        Me.FooterLeftLabel.AutoSize = True
        Me.FooterLeftLabel.Location = New System.Drawing.Point(37, 344)
        Me.FooterLeftLabel.Name = StringLookup.GetString("s^]ZS" & ChrW(14))
        Me.FooterLeftLabel.Size = New System.Drawing.Size(100, 13)
        Me.FooterLeftLabel.TabIndex = 4
        Me.FooterLeftLabel.Text = "Save / Load GPR"
        '
        'WebsiteLabel
        '
        Me.WebsiteLabel.AutoSize = True
        Me.WebsiteLabel.Location = New System.Drawing.Point(238, 344)
        Me.WebsiteLabel.Name = StringLookup.GetString("s^]ZS" & ChrW(13))
        Me.WebsiteLabel.Size = New System.Drawing.Size(68, 13)
        Me.WebsiteLabel.TabIndex = 5
        Me.WebsiteLabel.Text = StringLookup.GetString("HHH" & ChrW(17) & "^LK^MK" & ChrW(17) & "VK")
        '
        'PathLabel
        '
        Me.PathLabel.Font = New System.Drawing.Font(StringLookup.GetString("rV\MPLPYK" & ChrW(31) & "l^QL" & ChrW(31) & "lZMVY"), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathLabel.Location = New System.Drawing.Point(113, 82)
        Me.PathLabel.Name = StringLookup.GetString("s^]ZS" & ChrW(12))
        Me.PathLabel.Size = New System.Drawing.Size(351, 16)
        Me.PathLabel.TabIndex = 6
        Me.PathLabel.Text = "www."
        '
        'DetailLabelOne
        '
        Me.DetailLabelOne.Font = New System.Drawing.Font(StringLookup.GetString("rV\MPLPYK" & ChrW(31) & "l^QL" & ChrW(31) & "lZMVY"), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailLabelOne.Location = New System.Drawing.Point(113, 98)
        Me.DetailLabelOne.Name = StringLookup.GetString("s^]ZS" & ChrW(11))
        Me.DetailLabelOne.Size = New System.Drawing.Size(351, 16)
        Me.DetailLabelOne.TabIndex = 7
        Me.DetailLabelOne.Text = "www."
        '
        'DetailLabelTwo
        '
        Me.DetailLabelTwo.Font = New System.Drawing.Font(StringLookup.GetString("rV\MPLPYK" & ChrW(31) & "l^QL" & ChrW(31) & "lZMVY"), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailLabelTwo.Location = New System.Drawing.Point(113, 114)
        Me.DetailLabelTwo.Name = StringLookup.GetString("s^]ZS" & ChrW(10))
        Me.DetailLabelTwo.Size = New System.Drawing.Size(351, 16)
        Me.DetailLabelTwo.TabIndex = 8
        Me.DetailLabelTwo.Text = StringLookup.GetString("oMPUZ\K" & ChrW(19) & ChrW(31) & "^Q^SFLVL" & ChrW(31) & "^Q[" & ChrW(31) & _
            "[ZIZSPORZQK" & ChrW(31) & "]F" & ChrW(31) & "xJXSVZSRP" & ChrW(31) & "yM^L\^MPSV")
        '
        'ContactLabel
        '
        Me.ContactLabel.AutoSize = True
        Me.ContactLabel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ContactLabel.Location = New System.Drawing.Point(252, 147)
        Me.ContactLabel.Name = StringLookup.GetString("s^]ZS" & ChrW(9))
        Me.ContactLabel.Size = New System.Drawing.Size(47, 13)
        Me.ContactLabel.TabIndex = 9
        Me.ContactLabel.Text = StringLookup.GetString("sV\ZQLZ" & ChrW(5))
        '
        'AboutForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OkButton
        Me.ClientSize = New System.Drawing.Size(476, 361)
        Me.Controls.Add(Me.ContactLabel)
        Me.Controls.Add(Me.DetailLabelTwo)
        Me.Controls.Add(Me.DetailLabelOne)
        Me.Controls.Add(Me.PathLabel)
        Me.Controls.Add(Me.WebsiteLabel)
        Me.Controls.Add(Me.FooterLeftLabel)
        Me.Controls.Add(Me.FooterRightPictureBox)
        Me.Controls.Add(Me.FooterLeftPictureBox)
        Me.Controls.Add(Me.LegalTextBox)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.LayoutPanel)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringLookup.GetString("~]PJK}PG" & ChrW(14))
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringLookup.GetString("~]PJK}PG" & ChrW(14))
        Me.LayoutPanel.ResumeLayout(False)
        Me.LayoutPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FooterLeftPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FooterRightPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LegalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FooterLeftPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents FooterRightPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents FooterLeftLabel As System.Windows.Forms.Label
    Friend WithEvents WebsiteLabel As System.Windows.Forms.Label
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabelOne As System.Windows.Forms.Label
    Friend WithEvents DetailLabelTwo As System.Windows.Forms.Label
    Friend WithEvents ContactLabel As System.Windows.Forms.Label

End Class
