Namespace Forms

Partial Class frmPredefinedDescriptions
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPredefinedDescriptions))
        Me.cmdCancel = New DevComponents.DotNetBar.ButtonX()
        Me.cmdOK = New DevComponents.DotNetBar.ButtonX()
        Me.cmdEdit = New DevComponents.DotNetBar.ButtonX()
        Me.cmdNew = New DevComponents.DotNetBar.ButtonX()
        Me.txtDescription = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.labelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cmdDelete = New DevComponents.DotNetBar.ButtonX()
        Me.flexDes = New DevComponents.DotNetBar.Controls.DataGridViewX()
        CType(Me.flexDes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'cmdCancel
        Me.cmdCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(4, 223)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "انصراف"
        AddHandler Me.cmdCancel.Click, AddressOf Me.cmdCancel_Click
        'cmdOK
        Me.cmdOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(85, 223)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "تایید"
        AddHandler Me.cmdOK.Click, AddressOf Me.cmdOK_Click
        'cmdEdit
        Me.cmdEdit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdEdit.Location = New System.Drawing.Point(247, 224)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(75, 23)
        Me.cmdEdit.TabIndex = 3
        Me.cmdEdit.Text = "اصلاح"
        AddHandler Me.cmdEdit.Click, AddressOf Me.cmdEdit_Click
        'cmdNew
        Me.cmdNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdNew.Location = New System.Drawing.Point(328, 224)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(75, 23)
        Me.cmdNew.TabIndex = 2
        Me.cmdNew.Text = "جدید"
        AddHandler Me.cmdNew.Click, AddressOf Me.cmdNew_Click
        'txtDescription
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BackColor = System.Drawing.Color.White
        Me.txtDescription.Border.Class = "TextBoxBorder"
        Me.txtDescription.FocusHighlightColor = System.Drawing.Color.White
        Me.txtDescription.Location = New System.Drawing.Point(4, 3)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(365, 21)
        Me.txtDescription.TabIndex = 0
        'labelX1
        Me.labelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelX1.Location = New System.Drawing.Point(370, 6)
        Me.labelX1.Name = "labelX1"
        Me.labelX1.Size = New System.Drawing.Size(33, 18)
        Me.labelX1.TabIndex = 1
        Me.labelX1.Text = "شرح:"
        'cmdDelete
        Me.cmdDelete.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(166, 224)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "حذف"
        AddHandler Me.cmdDelete.Click, AddressOf Me.cmdDelete_Click
        'flexDes
        Me.flexDes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexDes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.flexDes.DefaultCellStyle = DataGridViewCellStyle1
        Me.flexDes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.flexDes.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.flexDes.Location = New System.Drawing.Point(3, 36)
        Me.flexDes.MultiSelect = False
        Me.flexDes.Name = "flexDes"
        Me.flexDes.ReadOnly = True
        Me.flexDes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexDes.Size = New System.Drawing.Size(399, 178)
        Me.flexDes.TabIndex = 1
        AddHandler Me.flexDes.DoubleClick, AddressOf Me.flexDes_DoubleClick
        'frmPredefinedDescriptions
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(407, 251)
        Me.Controls.Add(Me.flexDes)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.labelX1)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.cmdCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IconTooltip = "نرم افزار نمونه"
        Me.MaximizeBox = False
        Me.Name = "frmPredefinedDescriptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "شرح های از پیش تنظیم شده"
        AddHandler Me.Load, AddressOf Me.frmPredefinedDescriptions_Load
        CType(Me.flexDes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private cmdCancel As DevComponents.DotNetBar.ButtonX
    Private cmdOK As DevComponents.DotNetBar.ButtonX
    Private cmdEdit As DevComponents.DotNetBar.ButtonX
    Private cmdNew As DevComponents.DotNetBar.ButtonX
    Private txtDescription As DevComponents.DotNetBar.Controls.TextBoxX
    Private labelX1 As DevComponents.DotNetBar.LabelX
    Private cmdDelete As DevComponents.DotNetBar.ButtonX
    Private flexDes As DevComponents.DotNetBar.Controls.DataGridViewX
End Class

End Namespace
