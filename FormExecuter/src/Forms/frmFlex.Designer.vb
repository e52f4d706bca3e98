Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFlex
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
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFlex))
        Me.flexDes = New AxBelrovioReport.AxBelrovioReport1
        CType(Me.flexDes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flexDes
        '
        Me.flexDes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexDes.Enabled = True
        Me.flexDes.Location = New System.Drawing.Point(0, 0)
        Me.flexDes.Name = "flexDes"
        Me.flexDes.OcxState = CType(resources.GetObject("flexDes.OcxState"), System.Windows.Forms.AxHost.State)
        Me.flexDes.Size = New System.Drawing.Size(488, 361)
        Me.flexDes.TabIndex = 0
        '
        'frmFlex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(488, 359)
        Me.Controls.Add(Me.flexDes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IconTooltip = "شرکت نمونه"
        Me.Name = "frmFlex"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "اطلاعات جدول"
        CType(Me.flexDes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents flexDes As AxBelrovioReport.AxBelrovioReport1
End Class
End Namespace
