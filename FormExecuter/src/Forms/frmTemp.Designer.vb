Namespace Forms

Partial Class frmTemp
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Private ribbonControl1 As DevComponents.DotNetBar.RibbonControl
    Private ribbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Private ribbonBar1 As DevComponents.DotNetBar.RibbonBar
    Private buttonItem1 As DevComponents.DotNetBar.ButtonItem
    Private buttonItem2 As DevComponents.DotNetBar.ButtonItem
    Private ribbonTabItem1 As DevComponents.DotNetBar.RibbonTabItem
    Private ribbonBar2 As DevComponents.DotNetBar.RibbonBar
    Private label1 As System.Windows.Forms.Label
    Private textBoxX1 As DevComponents.DotNetBar.Controls.TextBoxX
    Private axcomCurrency11 As AxBriveVia.AxBelrovioCurrency
    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        'frmTemp
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Name = "frmTemp"
        Me.ResumeLayout(False)
    End Sub
End Class

End Namespace
