' Windows Forms is driven from one thread at a time here.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    ' Job: the program starts on frmTest, whose button opens the form runner. The button is only
    ' found, not clicked: its handler opens frmRun, which needs ActiveX hosting and SQL Server.
    <Fact>
    Public Sub StartupForm_ShowsItsRunButton()
        Using f As New FormExecuter.Forms.frmTest()
            f.Show()
            Application.DoEvents()
            Dim btn As Control = f.Controls.Find("button1", True).FirstOrDefault()
            Assert.NotNull(btn)
            Assert.True(btn.Visible AndAlso btn.Enabled)
            f.Close()
        End Using
    End Sub
End Class
