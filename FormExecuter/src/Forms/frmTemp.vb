' Form with a load handler and handlers for several designer-placed controls: a picker panel, a
' text box, a currency box and a report control. Each handler returns without acting on its
' arguments, so the form keeps no state and reacts to none of these events.
Namespace Forms

Public Partial Class frmTemp

    Public Sub New()
        ' Requerido para admitir el Diseñador de Windows Forms
        InitializeComponent()
    End Sub
    Private Sub frmTemp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub axcomPickerPanel11_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub axcomPickerPanel11_Change(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub textBoxX1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub axcomCurrency11_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The report control's handlers receive values such as a form type id, an invoked value
    ''' string, key codes and a cancel flag. Each of them leaves these values unused.
    ''' </summary>
    Private Sub belrovioReport11_myDblClick(ByVal Cancel As System.Boolean)

    End Sub

    Private Sub belrovioReport11_myInvokeClearShow(ByVal FormTypeID As System.Int32, ByVal InvokedValueStr As System.String)

    End Sub

    Private Sub belrovioReport11_myInvokeView(ByVal FormTypeID As System.Int32, ByVal UniqueWC As System.String, ByVal InvokedValueStr As System.String)

    End Sub

    Private Sub belrovioReport11_myKeyDown(ByVal KeyCode As System.Int32, ByVal Shift As System.Boolean)

    End Sub

    Private Sub belrovioReport11_myKeyPress(ByVal KeyAscii As System.Int32)

    End Sub

    Private Sub belrovioReport11_myViewCelChange()

    End Sub

End Class

End Namespace
