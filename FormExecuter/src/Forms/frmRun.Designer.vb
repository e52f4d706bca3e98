Imports FormExecuter.Classes
Imports DevComponents.DotNetBar
Namespace Forms
Partial Class frmRun
    Inherits DevComponents.DotNetBar.Office2007Form


    Public Event DblClick As EventHandler
    Public Event Changed As EventHandler
    Public Event Unload As EventHandler
    Public Event InformationSaved As EventHandler
    Private picture As System.Windows.Forms.PictureBox
    Private components As System.ComponentModel.IContainer = Nothing

#Region "Designer"

#Region "Declares"


    Private m_ColorSelected As Boolean = False
    Private m_BaseColorScheme As DevComponents.DotNetBar.Rendering.eOffice2007ColorScheme = DevComponents.DotNetBar.Rendering.eOffice2007ColorScheme.Blue

    Private frameMain As New DevComponents.DotNetBar.Controls.GroupPanel
    Dim TabIndex As Integer = 0
    Public Rules As ArrayList
    Public Predicates As ArrayList
    Private chk, chkslt, cmb, cmd, bti, lbl, dat, ntp, slt, ppk, cur, dur, rdo, BelrovioCWork, BelrovioReport, BelrovioReportX, tim, HLine, txl, frame, txt As New ArrayList
    Private NextStepProcessArray_Count As Integer = 0
    Public HideExtraCommands As Boolean = False
    Public RelForm As String = "", RelControlID As String = ""
    Private objEvalua As New ComputeExpression.clsEvalua

    Private TableName As String = "", FormDesc As String = "", CurWhereClause As String = "", CurInvokedValueStr As String = "", Code As String = "", FieldCodeType As String = "", ProcessStepIDs As String = "", Seperator As String = ""
    Private TableSecurity As Boolean = False, SavedByUser As Boolean = False, isTempSave As Boolean = False, IsFormFinalSaved As Boolean = False, IsFinalizedMasterForm As Boolean = False, AllowCellChange As Boolean = False, FormExists As Boolean = False, HasToolbar As Boolean = False, HasImage As Boolean = False
    Private NumOfPrimaryKeys As Long = 0, CodingMethodTypeID As Long = 0, Counter As Long = 0, systemID As Long = 0

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Form Tool bar Controls"


    Private Sub ButtonX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cmd As DevComponents.DotNetBar.ButtonX = sender
        Dim Index As Integer = getIndexFromName(cmd.Name)
        cmd_Click(Index)
    End Sub
    Private Function CreateToolbarButton(ByVal name As String, ByVal text As String, ByVal imageName As String, ByVal hotImageName As String) As DevComponents.DotNetBar.ButtonItem
        Dim button As New DevComponents.DotNetBar.ButtonItem(name, text)
        button.Image = New Bitmap(Me.[GetType](), imageName)
        button.HoverImage = New Bitmap(Me.[GetType](), hotImageName)

        button.PressedImage = button.HoverImage

        button.HotTrackingStyle = eHotTrackingStyle.Image
        button.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        button.ImagePosition = eImagePosition.Top
        button.Cursor = Cursors.Hand
        Return button
    End Function 'CreateToolbarButton
    Private Sub CreateToolbar()
    End Sub
    Private Sub ItemClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim bi = TryCast(sender, BaseItem)
        Me.Text = bi.Text + " Global Click Handler"
    End Sub
    Private Sub SetToolbarColorScheme(ByVal scheme As ColorScheme)
        scheme.ItemText = Color.White

        ' Item hover properties
        scheme.ItemHotText = Color.FromArgb(247, 222, 156)
        scheme.ItemPressedText = Color.FromArgb(247, 222, 156)
        scheme.ItemHotBackground = Color.FromArgb(80, 80, 80)
        scheme.ItemHotBackground2 = Color.Empty
        scheme.ItemHotBorder = Color.FromArgb(80, 80, 80)

        ' Item Pressed properties
        scheme.ItemPressedBackground = Color.FromArgb(91, 91, 91)
        scheme.ItemPressedBackground2 = Color.Empty
        scheme.ItemPressedBorder = Color.FromArgb(91, 91, 91)

        ' Item Expanded properties
        scheme.ItemExpandedText = Color.FromArgb(247, 222, 156)
        scheme.ItemExpandedBackground = Color.FromArgb(91, 91, 91)
        scheme.ItemExpandedBackground2 = Color.Empty
        scheme.ItemExpandedShadow = Color.Empty

        ' Menu Background
        scheme.MenuBackground = Color.FromArgb(91, 91, 91)
        scheme.MenuBackground2 = Color.Empty

        ' Menu bar background
        scheme.MenuBarBackground = Color.FromArgb(91, 91, 91)
        scheme.MenuBarBackground2 = Color.Empty

        ' Menu border
        scheme.MenuBorder = Color.Black

        ' Menu side
        scheme.MenuSide = Color.FromArgb(91, 91, 91)
        scheme.MenuSide2 = Color.Empty
    End Sub

#End Region

#End Region

#Region "Designer"
#Region "Form Utility Functions"
    Private Function getIndexFromName(ByVal ControlName As String) As Integer
        If InStr(ControlName, "_") > 0 Then getIndexFromName = DBVal(Mid(ControlName, InStr(ControlName, "_") + 1)) Else getIndexFromName = -1
    End Function
    Private Function FillCombo(ByVal xCombo As System.Windows.Forms.ComboBox, ByVal LookupTable As String) As Boolean
        Dim item As Classes.Util.ComboBoxItem
        Using rs As ADORecordSet = DataHub.rssqlCommon2
            Try
                xCombo.Items.Clear()
                xCombo.DisplayMember = "Caption"
                If Trim(LookupTable) = "" Then Return False
                rs.Source = "Select ID, Name from " & LookupTable
                rs.Open()
                If rs.RecordCount > 0 Then
                    Do While Not rs.EOF
                        Dim cmbItem As New Classes.Util.ComboBoxItem
                        cmbItem.Caption = rs.Fields("Name").ToString
                        item = cmbItem
                        item.Value = Classes.Util.DBVal(rs.Fields("ID").ToString)
                        xCombo.Items.Add(item)
                        xCombo.Refresh()
                        rs.MoveNext()
                    Loop
                End If
                rs.Close()
                Return True
            Catch
                If rs.State <> ADORecordSetStates.adStateClosed Then rs.Close()
                Return False
            End Try
        End Using
    End Function
    Private Function getFramebyRowCol(ByVal inRow As Integer, ByVal inCol As Integer) As Control
        Dim i As Integer
        For i = 0 To frame.Count - 1
            Dim TagStr As String = CType(frame.Item(i), Control).Tag.ToString
            If DBVal([Property](TagStr, "Col")) <= inCol AndAlso inCol <= DBVal([Property](TagStr, "Col")) + DBVal([Property](TagStr, "ColSpan")) AndAlso Not (DBVal([Property](TagStr, "Row")) > inRow OrElse inRow > DBVal([Property](TagStr, "Row")) + DBVal([Property](TagStr, "RowSpan"))) Then
                Return CType(frame.Item(i), Control)
            End If
        Next i
        Return Nothing
    End Function
    Private Function ControlWhoseColumnName(ByVal name As String) As Control
        Dim myCtrl As Control
        For Each myCtrl In Me.Controls
            If UCase([Property](myCtrl.Tag, "ColumnName")) = UCase(name) Then
                If Left(myCtrl.Name, 3) <> "lbl" Then
                    ControlWhoseColumnName = myCtrl
                    Exit Function
                End If
            End If
        Next
        Return Nothing
    End Function
    Private Function ControlWhoseName(ByVal ControlName As String) As Control
        Dim myCtrl As Control
        For Each myCtrl In Me.Controls
            If LCase([Property](myCtrl.Tag, "Name")) = LCase(ControlName) Then
                ControlWhoseName = myCtrl
                Exit Function
            End If
        Next
        Return Nothing
    End Function
    Private Function ButtonWhoseName(ByVal ControlName As String) As DevComponents.DotNetBar.ButtonItem
        Dim i As Integer
        For i = 0 To bti.Count - 1
            If LCase([Property](CType(bti.Item(i), DevComponents.DotNetBar.BaseItem).Tag, "Name")) = LCase(ControlName) Then
                Return CType(bti.Item(i), DevComponents.DotNetBar.ButtonItem)
            End If
        Next
        Return Nothing
    End Function
    Private Sub CheckExtendedWorking(ByRef inCtrl As AxBriveVia.AxBelrovioSelector)
        Using rs As ADORecordSet = DataHub.rssqlCommon2
            Try
                rs.Open("Select Alt from " & inCtrl.ViewMajor)
                rs.Close()
            Catch
                If rs.State <> ADORecordSetStates.adStateClosed Then rs.Close()
            End Try
        End Using
    End Sub
    Private Sub CheckExtendedWorkingPanel(ByRef inCtrl As AxBriveVia.AxBelrovioPickerPanel)
        Using rs As ADORecordSet = DataHub.rssqlCommon2
            Try
                rs.Open("Select Alt from " & inCtrl.ViewMajor)
                rs.Close()
            Catch
                If rs.State <> ADORecordSetStates.adStateClosed Then rs.Close()
            End Try
        End Using
    End Sub
    Public Overloads Shared Function setProperty(ByRef PropertyString As String, ByVal PropertyName As String, ByVal PropertyValue As String) As Boolean
        Return Classes.Util.SetProperty(PropertyString, PropertyName, PropertyValue)
    End Function
    Public Overloads Shared Function setProperty(ByRef PropertyString As Object, ByVal PropertyName As String, ByVal PropertyValue As String) As Boolean
        Dim strPropertyString As String = PropertyString.ToString
        setProperty = Classes.Util.SetProperty(strPropertyString, PropertyName, PropertyValue)
        If setProperty Then PropertyString = strPropertyString
    End Function

    Public Overloads Shared Function [Property](ByVal PropertyString As String, ByVal PropertyName As String) As String
        Return Classes.Util.[Property](PropertyString, PropertyName)
    End Function
    Public Overloads Shared Function [Property](ByVal PropertyString As Object, ByVal PropertyName As String) As String
        Return Classes.Util.[Property](PropertyString, PropertyName)
    End Function
    Public Function [Cbool](ByVal Str As String) As Boolean
        Return Classes.Util.[Cbool](Str)
    End Function
    Public Function [CDate](ByVal Str As String) As Date
        Return Classes.Util.[CDate](Str)
    End Function
    Public Function CCur(ByVal Str As String) As Double
        Return Classes.Util.CCur(Str)
    End Function
    Private Function IsNull(ByVal a As Object) As Boolean
        Dim x As Int32
        If Not (a Is Nothing) Then
            x = 0
        Else
            x = 1
        End If
        Return x <> 0
    End Function
    Public Shared Function Max(ByVal a As Integer, ByVal b As Integer) As Integer
        If a > b Then Return a Else Return b
    End Function
    Public Sub FarsiMessageBox(ByVal title As String, ByVal text As String)
        MessageBox.Show(text, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Public Shadows Function Confirm(ByVal title As String, ByVal text As String) As enumYesNo
        Dim Result As DialogResult
        Result = MessageBox.Show(text, title, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        Return IIf(Result = DialogResult.Yes, enumYesNo.Yes, enumYesNo.No)
    End Function
    Public Shadows Function Val(ByVal stNum As String) As Integer
        If Trim(stNum) = "" Then Return 0
        Return Int32.Parse(stNum)
    End Function
    Public Shadows Function UCase(ByVal InStr As String) As String
        Return InStr.ToUpper
    End Function
    Public Shadows Function LCase(ByVal InStr As String) As String
        Return InStr.ToLower
    End Function
    Public Overloads Shared Function DBVal(ByVal Str As String) As Integer
        DBVal = Classes.Util.DBVal(Str)
    End Function
    Public Shadows Function Abs(ByVal num As Integer) As Integer
        Return IIf((num >= 0), num, -num)
    End Function
    Public Shadows Function Left(ByVal InStr As String, ByVal len As Integer) As String
        If len <= 0 Then Return ""
        If len > InStr.Length Then
            Return InStr
        End If
        Return InStr.Substring(0, len)
    End Function
    Public Shared Shadows Function Right(ByVal InStr As String, ByVal len As Integer) As String
        If InStr.Length - len >= InStr.Length Or InStr.Length - len < 0 Then
            Return InStr
        End If
        Return InStr.Substring(InStr.Length - len, len)
    End Function
    Public Shadows Function Len(ByVal InStr As String) As Integer
        Return InStr.Length
    End Function
    Public Overloads Shared Function Mid(ByVal InStr As String, ByVal startIndex As Integer, ByVal len As Integer) As String
        If startIndex > InStr.Length Then Return ""
        If startIndex + len > InStr.Length Then
            Return InStr.Substring(startIndex - 1)
        End If
        Return InStr.Substring(startIndex - 1, len)
    End Function
    Public Overloads Shared Function Mid(ByVal InStr As String, ByVal startIndex As Integer) As String
        If startIndex > InStr.Length Then Return ""
        Return InStr.Substring(startIndex - 1)
    End Function
    Public Overloads Shared Function InStr(ByVal mainStr As String, ByVal findStr As String) As Integer
        Return mainStr.IndexOf(findStr) + 1
    End Function
    Public Overloads Shared Function InStr(ByVal startIndex As Integer, ByVal mainStr As String, ByVal findStr As String) As Integer
        Return mainStr.IndexOf(findStr, startIndex - 1) + 1
    End Function
    Public Shadows Function Trim(ByVal InStr As String) As String
        Return InStr.Trim
    End Function
    Public Shadows Function IIf(ByVal Condition As Boolean, ByVal trueNum As Integer, ByVal falseNum As Integer) As Integer
        Return If(Condition, trueNum, falseNum)
    End Function
    Public Shadows Function IIf(ByVal Condition As Boolean, ByVal trueString As String, ByVal falseString As String) As String
        Return If(Condition, trueString, falseString)
    End Function
    Public Function GenerateDescription(ByVal FormTypeID As Integer, ByVal FormID As Integer) As String
        Dim CaptionStr As String = ""
        Return DataHub.spBelrovioGenerateDescription(FormTypeID, FormID, CaptionStr)
    End Function
    Public Overloads Function Replace(ByVal Expression As String, ByVal Find As String, ByVal ReplaceWith As String) As String
        Return Classes.Util.Replace(Expression, Find, ReplaceWith)
    End Function
    Public Overloads Function Replace(ByVal Expression As String, ByVal Find As String, ByVal ReplaceWith As String, ByVal Start As Integer) As String
        Return Classes.Util.Replace(Expression, Find, ReplaceWith, Start)
    End Function
    Public Function SetAlphabet(ByVal Str As String) As String
        SetAlphabet = Replace(Str, "'", "''")
    End Function

    Public Function CaptionWhoseID(ByVal CaptionID As Long) As String
        CaptionWhoseID = ""
    End Function
    Public Function InsertWordInDB(ByVal PersianWord As String, ByVal EnglishWord As String) As Integer
        PersianWord = Trim(PersianWord)
        EnglishWord = Trim(EnglishWord)
        If Right(PersianWord, 1) = ":" Then PersianWord = Left(PersianWord, Len(PersianWord) - 1)
        If Right(EnglishWord, 1) = ":" Then EnglishWord = Left(EnglishWord, Len(EnglishWord) - 1)
        PersianWord = Trim(PersianWord)
        EnglishWord = Trim(EnglishWord)
        If PersianWord = "" Then PersianWord = EnglishWord
        If EnglishWord = "" Then EnglishWord = PersianWord
        If PersianWord = "" OrElse EnglishWord = "" Then Return 0
        Using rs As ADORecordSet = DataHub.rssqlCommand3
            Return DataHub.spInsertWordInDB(PersianWord, EnglishWord)
        End Using
    End Function
#End Region
    Public Function NonformClearShow(ByVal TableName As String, ByVal CalledValueString As String) As Boolean
        Dim m_FormTypeID As Int32
        Dim m_DataHub As New DataEnvironment(UserSession.ConnectionString)
        m_DataHub.rssqlCommand3.Open("Select Min(FormTypeID) as FormTypeID from tblBelrovioTableFormRelationship Where FormTypeID in (Select ID from tblBelrovioFormType Where IsNull(IsSystemBuilt, 1)=1) and IsMaster = 1 and TableName like '" & SetAlphabet(TableName) & "'")
        If m_DataHub.rssqlCommand3.RecordCount <= 0 Then
            m_DataHub.rssqlCommand3.Close()
            NonformClearShow = False
        Else
            m_FormTypeID = DBVal(m_DataHub.rssqlCommand3.Fields("FormTypeID").ToString)
            m_DataHub.rssqlCommand3.Close()
            If m_FormTypeID <> -1 Then NonformClearShow = NonformClearShow(m_FormTypeID, CalledValueString) Else NonformClearShow = False
        End If
    End Function

    Public Function NonformClearShow(ByVal FormTypeID As Integer, ByVal CalledValueString As String) As Boolean
        Dim OldMode As OperationModeEnum
        Dim lt As Int32
        Dim RuleStruct As AssignmentStruct
        FormID = FormTypeID
        DataHub = New DataEnvironment(ConnectionString)
        DataHubLicence = New DataEnvironment(ConnectionString.Substring(0, ConnectionString.IndexOf(";Initial Catalog")) & ";Initial Catalog=Master" & ConnectionString.Substring(ConnectionString.IndexOf(";Data Source="), ConnectionString.Length - ConnectionString.IndexOf(";Data Source=")))
        FillUserSession()
        CheckERPDataBase()
        RelControlID = "-1"
        If Classes.Util.Left(CalledValueString, 8) = "&RelForm" Then
            CalledValueString = Classes.Util.Right(CalledValueString, Len(CalledValueString) - 8)
            If Classes.Util.InStr(1, CalledValueString, "&RelForm") > 0 Then
                RelForm = Classes.Util.Left(CalledValueString, Classes.Util.InStr(1, CalledValueString, "&RelForm") - 1)
                CalledValueString = Classes.Util.Right(CalledValueString, Classes.Util.Len(CalledValueString) - Classes.Util.InStr(1, CalledValueString, "&RelForm") - 7)
                If Classes.Util.Left(CalledValueString, 1) = "$" AndAlso Classes.Util.InStr(1, CalledValueString, "=") > 2 Then RelControlID = Classes.Util.Val(Classes.Util.[Property](RelForm, "RelControlID")).ToString
                CalledValueString = Classes.Util.Replace(CalledValueString, "$", "&$")
            Else
                RelForm = ""
            End If
        Else
            RelForm = ""
        End If
        Using rs As ADORecordSet = DataHub.rssqlCommon1
            rs.Open("Select * from tblBelrovioTableFormRelationship Where FormTypeID=" & FormID & " and IsNull(IsMaster, 1)=1 Order by TableName")
            If rs.RecordCount > 0 Then
                TableName = rs.Fields("TableName").ToString
            End If
            rs.Close()
            rs.Open("Select Name from tblBelrovioFormType Where ID=" & FormID)
            If rs.RecordCount > 0 Then
                FormDesc = rs.Fields("Name").ToString
            End If
            rs.Close()
        End Using
        Dim SponsorFormExists As Boolean = False
        Using rs As ADORecordSet = DataHub.rssqlCommon1
            rs.Open("Select * from sysobjects Where name=" & "'tblSPORegisteration'")
            If rs.RecordCount = 1 Then SponsorFormExists = True
            rs.Close()
        End Using
        If SponsorFormExists Then
            Using rs As ADORecordSet = DataHubLicence.rssqlCommon1
                rs.Open("Select * from sysobjects Where name=" & "'sysculture'")
                If rs.RecordCount = 0 Then
                    FarsiMessageBox("خطا", "شما به استفاده از این نرم افزار مجاز نیستید. با شرکت نمونه تماس بگیرید. تلفن: 55500100")
                    rs.Close()
                    Return False
                Else
                    rs.Close()
                    rs.Open("Select * from sysculture Where ID = 'FA-IR' or convert(int,ID) <= convert(int,Code)")
                    If rs.RecordCount = 0 Then
                        FarsiMessageBox("خطا", "شما به استفاده از این نرم افزار مجاز نیستید. با شرکت نمونه تماس بگیرید. تلفن: 55500100")
                        rs.Close()
                        Return False
                    Else
                        rs.Close()
                        rs.Open("Update sysculture set ID = convert(int,ID) + 1 where ID <> 'FA-IR'")
                    End If
                End If
            End Using
            Using rs As ADORecordSet = DataHub.rssqlCommon1
                rs.Open("Select * from tblAccountClass Where Code='1000' and (ID = -1 or ID <= convert(int,Code))")
                If rs.RecordCount = 0 Then
                    FarsiMessageBox("خطا", "شما به استفاده از این نرم افزار مجاز نیستید. با شرکت نمونه تماس بگیرید. تلفن: 55500100")
                    rs.Close()
                    Return False
                Else
                    rs.Close()
                    rs.Open("Update tblAccountClass set ID = ID + 1 where ID <> -1 and Code = '1000'")
                End If
            End Using
        End If

        If CheckUserPermission(FormID, FormActionsEnum.faView) = False Then FarsiMessageBox("خطا", "شما مجوز اجرای این فرم را ندارید. به نگهدارنده سيستم مراجعه نمایید.") : Exit Function
        picture.Visible = False
        HasImage = False

        If DataHub.rssqlDynamic.State = ADORecordSetStates.adStateOpen Then DataHub.rssqlDynamic.Close()
        DataHub.rssqlDynamic.Source = "select CodingMethodTypeID,isnull(HasImage,0) as HasImage from tblBelrovioFormType where ID=" & FormTypeID.ToString
        DataHub.rssqlDynamic.Open()
        If DataHub.rssqlDynamic.RecordCount > 0 Then
            CodingMethodTypeID = DBVal(DataHub.rssqlDynamic.Fields("CodingMethodTypeID").ToString)
            If DataHub.rssqlDynamic.Fields("HasImage").ToString = "True" Then
                picture.Visible = True
                HasImage = True
            End If
        End If
        DataHub.rssqlDynamic.Close()
        FormID = FormTypeID
        OldMode = mode
        mode = OperationModeEnum.op_Run
        CurInvokedValueStr = CalledValueString
        getStatusOfMasterForm(FormTypeID, "", CalledValueString)
        SavedByUser = True
        systemID = -1
        Using rs As ADORecordSet = DataHub.rssqlCommon1
            rs.Open("Select TableName from tblBelrovioTableFormRelationship inner join tblBelrovioTable on TableName=Name Where tblBelrovioTableFormRelationship.FormTypeID=" & FormID & " and IsNull(IsMaster, 1)=1 Order by TableName")
            If rs.RecordCount > 0 Then
                TableName = rs.Fields("TableName").ToString : If TableName Is Nothing Then TableName = ""
                rs.Close()
                TableSecurity = False
                rs.Open("Select Isnull(SecurityTypeID,0) as IsSecured from tblBelrovioFormType Where ID = " & FormTypeID)
                If rs.RecordCount > 0 Then TableSecurity = (Not IsNull(rs.Fields("IsSecured").ToString) AndAlso [Cbool](rs.Fields("IsSecured").ToString))
                rs.Close()
            Else
                rs.Close()
            End If
            rs.Open("Select Name, SystemID from tblBelrovioFormType Where ID=" & FormID.ToString)
            If rs.RecordCount > 0 Then
                FormDesc = rs.Fields("Name").ToString
                Me.Text = FormDesc
                systemID = DBVal(rs.Fields("SystemID").ToString & "")
            End If

            DataHub.rssqlCommon1.Close()
            Predicates = New ArrayList
            Rules = New ArrayList
            Rules.Clear()
            rs.Open("Select * from tblBelrovioFormAssignment Where FormTypeID=" & FormID.ToString & " Order by Sequence")
            If rs.RecordCount > 0 Then
                lt = 1
                Do While lt <= rs.RecordCount
                    RuleStruct = New AssignmentStruct
                    RuleStruct.Sequence = Val(rs.Fields("Sequence").ToString & "")
                    RuleStruct.Name = rs.Fields("Name").ToString & ""
                    RuleStruct.Type = CType(DBVal(rs.Fields("IsStoredProcedure").ToString & ""), RuleStructEnum)
                    Rules.Add(RuleStruct)
                    rs.MoveNext()
                    lt += 1
                Loop
            End If
            rs.Close()
        End Using
        DoEditForms(FormID)
        If FormExists = False Then
            ViewControls(FormID)
            FillFieldAssignments()
            FillPredicates()
        End If
        BrowserRefresh()
        GotoIdleMode()
        Me.Cursor = Cursors.Default
        NonformClearShow = True
    End Function
    Private Sub FillUserSession()
        UserSession.ConnectionString = ConnectionString
        UserSession.OLEConnectionString = OLEConnectionString
        If DataHub.rssqlCommon2.State <> ADORecordSetStates.adStateClosed Then DataHub.rssqlCommon2.Close()
        DataHub.rssqlCommon2.Open("select UserName from tbluser where id = " & UserSession.ID)
        If DataHub.rssqlCommon2.RecordCount > 0 Then UserSession.UserName = DataHub.rssqlCommon2.Fields("UserName").ToString & ""
        DataHub.rssqlCommon2.Close()
        If DataHub.rssqlCommon2.State <> ADORecordSetStates.adStateClosed Then DataHub.rssqlCommon2.Close()
        DataHub.rssqlCommon2.Open("select Name from tblPosition where id = " & UserSession.PositionID)
        If DataHub.rssqlCommon2.RecordCount > 0 Then UserSession.PositionName = DataHub.rssqlCommon2.Fields("Name").ToString & ""
        DataHub.rssqlCommon2.Close()
        If DataHub.rssqlCommon2.State <> ADORecordSetStates.adStateClosed Then DataHub.rssqlCommon2.Close()
        DataHub.rssqlCommon2.Open("select FirstName, SureName from tblEmployee where id = " & UserSession.EmployeeID)
        If DataHub.rssqlCommon2.RecordCount > 0 Then UserSession.EmployeeName = DataHub.rssqlCommon2.Fields("FirstName").ToString & " " & DataHub.rssqlCommon2.Fields("SureName").ToString
        DataHub.rssqlCommon2.Close()
    End Sub

#Region "readymade structure"


    Private isERPDB As Boolean
    Public ConnectionString As String
    Public DataHubLicence As DataEnvironment
    Public DataHub As DataEnvironment
#End Region
    Private FormID As Integer
    Private mode As OperationModeEnum
    Public Sub CheckERPDataBase()


        isERPDB = False
        Using rs As ADORecordSet = DataHub.rssqlHelpQuery
            rs.Open("Select * from tblBelrovioSystemParameters where ID =129")
            If rs.RecordCount > 0 Then
                If rs.Fields("Value").ToString = "1" Then
                    isERPDB = True
                End If
            End If
        End Using

    End Sub
    Private Function Min(ByVal a As Object, ByVal b As Object) As Object
        If Not (TypeOf (a) Is System.DBNull) AndAlso Not (TypeOf (b) Is System.DBNull) Then
            If CType(a, System.IComparable).CompareTo(b) = -1 Then
                Return a
            Else
                Return b
            End If
        Else
            Return DBNull.Value
        End If
    End Function
#End Region

End Class
End Namespace
