Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport))
        Me.cmdOK = New DevComponents.DotNetBar.ButtonX
        Me.cmdCancel = New DevComponents.DotNetBar.ButtonX
        Me.groupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.optExcels = New System.Windows.Forms.RadioButton
        Me.optCrystalReports = New System.Windows.Forms.RadioButton
        Me.optWord = New System.Windows.Forms.RadioButton
        Me.labelX3 = New DevComponents.DotNetBar.LabelX
        Me.labelX2 = New DevComponents.DotNetBar.LabelX
        Me.cmbPath = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.cmbReport = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.cmdMedia = New DevComponents.DotNetBar.ButtonX
        Me.groupPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(81, 139)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "تایید"
        '
        'cmdCancel
        '
        Me.cmdCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(0, 139)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "انصراف"
        '
        'groupPanel1
        '
        Me.groupPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.groupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.groupPanel1.Controls.Add(Me.optExcels)
        Me.groupPanel1.Controls.Add(Me.optCrystalReports)
        Me.groupPanel1.Controls.Add(Me.optWord)
        Me.groupPanel1.Controls.Add(Me.labelX3)
        Me.groupPanel1.Controls.Add(Me.labelX2)
        Me.groupPanel1.Controls.Add(Me.cmbPath)
        Me.groupPanel1.Controls.Add(Me.cmbReport)
        Me.groupPanel1.Location = New System.Drawing.Point(0, 2)
        Me.groupPanel1.Name = "groupPanel1"
        Me.groupPanel1.Size = New System.Drawing.Size(459, 131)
        '
        '
        '
        Me.groupPanel1.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.groupPanel1.Style.BackColorGradientAngle = 90
        Me.groupPanel1.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.groupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanel1.Style.BorderBottomWidth = 1
        Me.groupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.groupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanel1.Style.BorderLeftWidth = 1
        Me.groupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanel1.Style.BorderRightWidth = 1
        Me.groupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanel1.Style.BorderTopWidth = 1
        Me.groupPanel1.Style.CornerDiameter = 4
        Me.groupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.groupPanel1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.groupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.groupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.groupPanel1.TabIndex = 8
        Me.groupPanel1.Text = ":یکی از الگوهای زیر را انتخاب نمایید"
        '
        'optExcels
        '
        Me.optExcels.AutoSize = True
        Me.optExcels.BackColor = System.Drawing.Color.Transparent
        Me.optExcels.Location = New System.Drawing.Point(179, 17)
        Me.optExcels.Name = "optExcels"
        Me.optExcels.Size = New System.Drawing.Size(94, 17)
        Me.optExcels.TabIndex = 13
        Me.optExcels.TabStop = True
        Me.optExcels.Text = "الگوهای اکسل"
        Me.optExcels.UseVisualStyleBackColor = False
        '
        'optCrystalReports
        '
        Me.optCrystalReports.AutoSize = True
        Me.optCrystalReports.BackColor = System.Drawing.Color.Transparent
        Me.optCrystalReports.Location = New System.Drawing.Point(305, 17)
        Me.optCrystalReports.Name = "optCrystalReports"
        Me.optCrystalReports.Size = New System.Drawing.Size(141, 17)
        Me.optCrystalReports.TabIndex = 12
        Me.optCrystalReports.TabStop = True
        Me.optCrystalReports.Text = "الگوهای Crystal Reports"
        Me.optCrystalReports.UseVisualStyleBackColor = False
        '
        'optWord
        '
        Me.optWord.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optWord.AutoSize = True
        Me.optWord.BackColor = System.Drawing.Color.Transparent
        Me.optWord.Location = New System.Drawing.Point(9, 17)
        Me.optWord.Name = "optWord"
        Me.optWord.Size = New System.Drawing.Size(124, 17)
        Me.optWord.TabIndex = 11
        Me.optWord.TabStop = True
        Me.optWord.Text = "الگوهای Office Word"
        Me.optWord.UseVisualStyleBackColor = False
        '
        'labelX3
        '
        Me.labelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelX3.AutoSize = True
        Me.labelX3.BackColor = System.Drawing.Color.Transparent
        Me.labelX3.Location = New System.Drawing.Point(374, 83)
        Me.labelX3.Name = "labelX3"
        Me.labelX3.Size = New System.Drawing.Size(52, 14)
        Me.labelX3.TabIndex = 10
        Me.labelX3.Text = "مسیر الگو:"
        '
        'labelX2
        '
        Me.labelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelX2.AutoSize = True
        Me.labelX2.BackColor = System.Drawing.Color.Transparent
        Me.labelX2.Location = New System.Drawing.Point(374, 57)
        Me.labelX2.Name = "labelX2"
        Me.labelX2.Size = New System.Drawing.Size(60, 14)
        Me.labelX2.TabIndex = 9
        Me.labelX2.Text = "الگوی چاپی:"
        '
        'cmbPath
        '
        Me.cmbPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbPath.DisplayMember = "Text"
        Me.cmbPath.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbPath.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPath.FormattingEnabled = True
        Me.cmbPath.ItemHeight = 14
        Me.cmbPath.Location = New System.Drawing.Point(9, 81)
        Me.cmbPath.Name = "cmbPath"
        Me.cmbPath.Size = New System.Drawing.Size(359, 20)
        Me.cmbPath.TabIndex = 8
        '
        'cmbReport
        '
        Me.cmbReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbReport.DisplayMember = "Text"
        Me.cmbReport.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbReport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReport.FormattingEnabled = True
        Me.cmbReport.ItemHeight = 14
        Me.cmbReport.Location = New System.Drawing.Point(9, 55)
        Me.cmbReport.Name = "cmbReport"
        Me.cmbReport.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cmbReport.Size = New System.Drawing.Size(359, 20)
        Me.cmbReport.TabIndex = 7
        Me.cmbReport.WatermarkColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(136, Byte), Integer))
        '
        'cmdMedia
        '
        Me.cmdMedia.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdMedia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdMedia.Location = New System.Drawing.Point(162, 139)
        Me.cmdMedia.Name = "cmdMedia"
        Me.cmdMedia.Size = New System.Drawing.Size(75, 23)
        Me.cmdMedia.TabIndex = 14
        Me.cmdMedia.Text = "الحاق فرم چاپی"
        '
        'frmReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 165)
        Me.Controls.Add(Me.cmdMedia)
        Me.Controls.Add(Me.groupPanel1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IconTooltip = "شرکت نمونه"
        Me.Name = "frmReport"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "انتخاب گزارش"
        Me.groupPanel1.ResumeLayout(False)
        Me.groupPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents cmdOK As DevComponents.DotNetBar.ButtonX
    Private WithEvents cmdCancel As DevComponents.DotNetBar.ButtonX
    Private WithEvents groupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents optCrystalReports As System.Windows.Forms.RadioButton
    Private WithEvents optWord As System.Windows.Forms.RadioButton
    Private WithEvents labelX3 As DevComponents.DotNetBar.LabelX
    Private WithEvents labelX2 As DevComponents.DotNetBar.LabelX
    Private WithEvents cmbPath As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents cmbReport As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents cmdMedia As DevComponents.DotNetBar.ButtonX
    Private WithEvents optExcels As System.Windows.Forms.RadioButton
End Class
End Namespace
