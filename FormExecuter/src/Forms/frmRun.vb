' Holds the declarations behind the frmRun form, a DotNetBar Office2007Form: fixed captions and
' tokens, the ribbon, explorer-bar and button controls, and the fields that describe the account,
' user, employee, position and process instance. Because the class is Partial, these members
' belong to the one frmRun type together with its other parts. Dispose is the only method here; it
' releases the components container and then passes control to the base form's disposal. Option
' Strict Off lets late-bound calls and implicit narrowing conversions compile in this file.
Option Strict Off
Option Explicit On
Imports DevComponents.DotNetBar

Namespace Forms
	Partial Public Class frmRun
		Inherits DevComponents.DotNetBar.Office2007Form

#Region "Constants"
		''' <summary>
		''' The value of this constant is simply its own name as text.
		''' </summary>
		Private Const OFFICEPWD As String = "OFFICEPWD"

		''' <summary>
		''' The height and width spacing constants are separate values that both equal 3, so
		''' changing one leaves the other as it is.
		''' </summary>
		Private Const DELIMETER_SPACE_HEIGHT As Integer = 3

		Private Const DELIMETER_SPACE_WIDTH As Integer = 3

		''' <summary>
		''' A Double, so when it is multiplied by an Integer size the result widens to Double; for
		''' example, 0.5 times a width of 120 gives 60.0.
		''' </summary>
		Private Const CAPTION_FRACTION As Double = 0.5

		''' <summary>
		''' Persian caption text; as Private constants these are visible only inside frmRun.
		''' </summary>
		Private Const EXIT_CAPTION As String = "خروج"

		Private Const CANCEL_CAPTION As String = "انصراف"


		''' <summary>
		''' Caption pair for the two states of an on/off value.
		''' </summary>
		Private Const ENABLED_CAPTION As String = "فعال"
		Private Const DISABLED_CAPTION As String = "غيرفعال"

		Private Const NUMBER_SIGN As String = "#"
		Private Const DOLAR_SIGN As String = "$"
		Private Const AND_SIGN As String = "&"
		Private Const COLON_SIGN As String = ":"
		Private Const AT_SIGN As String = "@"

		''' <summary>
		''' Each of the five THIS_ tokens starts with the same character as NUMBER_SIGN, followed by
		''' a negative number from -1 to -5. Each token has a SQL_ counterpart below that shares its
		''' suffix.
		''' </summary>
		Private Const THIS_USER As String = "#-1"
		Private Const THIS_EMPLOYEE As String = "#-2"
		Private Const THIS_POSITION As String = "#-3"
		Private Const THIS_DATE As String = "#-4"
		Private Const THIS_TIME As String = "#-5"

		''' <summary>
		''' Persian labels that are linked to the THIS_ tokens above only through the shared suffix
		''' in their names.
		''' </summary>
		Private Const SQL_THIS_USER As String = "مشخصه كاربر"
		Private Const SQL_THIS_EMPLOYEE As String = "مشخصه كارمند"
		Private Const SQL_THIS_POSITION As String = "مشخصه موقعيت كاربر"
		Private Const SQL_THIS_DATE As String = "تاريخ اجراي گزارش"
		Private Const SQL_THIS_TIME As String = "زمان اجراي گزارش"
#End Region

#Region "Controls"

		Private datToday As AxBriveVia.AxBelrovioDate
		Private gtcCurrentTime As AxBriveVia.AxBelrovioTime
		Private dockSite4 As DevComponents.DotNetBar.DockSite
		Private dockContainerItem1 As DevComponents.DotNetBar.DockContainerItem
		Private cmdLog As DevComponents.DotNetBar.ButtonX
		Private cmdProcess As DevComponents.DotNetBar.ButtonX
		Private ribbonBarOperations As DevComponents.DotNetBar.RibbonBar
		Private btiMedia As DevComponents.DotNetBar.ButtonItem
		Private btiFormRelation As DevComponents.DotNetBar.ButtonItem
		Private btiFormLinkGenerate As DevComponents.DotNetBar.ButtonItem
		Private btiSecurity As DevComponents.DotNetBar.ButtonItem
		Private btiWorkflow As DevComponents.DotNetBar.ButtonItem
		Private btiResponse As DevComponents.DotNetBar.ButtonItem
		Private btiWorkflowHistory As DevComponents.DotNetBar.ButtonItem
		Private ribbonBarInformation As DevComponents.DotNetBar.RibbonBar
		Private btiNew As DevComponents.DotNetBar.ButtonItem
		Private btiEdit As DevComponents.DotNetBar.ButtonItem
		Private btiDelete As DevComponents.DotNetBar.ButtonItem
		Private btiTmpSave As DevComponents.DotNetBar.ButtonItem
		Private btiFinalSave As DevComponents.DotNetBar.ButtonItem
		Private btiSave As DevComponents.DotNetBar.ButtonItem
		Private btiBackToTemp As DevComponents.DotNetBar.ButtonItem
		Private btiPrint As DevComponents.DotNetBar.ButtonItem
		Private btiSearch As DevComponents.DotNetBar.ButtonItem
		Private tabInformation As DevComponents.DotNetBar.RibbonTabItem
		Private tabOperations As DevComponents.DotNetBar.RibbonTabItem
		Private ribbonPanelInformation As DevComponents.DotNetBar.RibbonPanel
		Private ribbonPanelOperations As DevComponents.DotNetBar.RibbonPanel
		Private ribbonPanelConfiguration As DevComponents.DotNetBar.RibbonPanel
		Private tabConfiguration As DevComponents.DotNetBar.RibbonTabItem
		Private ribbonBarConfiguration As DevComponents.DotNetBar.RibbonBar
		Private buttonBlackScheme As DevComponents.DotNetBar.ButtonItem
		Private buttonSilverScheme As DevComponents.DotNetBar.ButtonItem
		Private buttonBlueScheme As DevComponents.DotNetBar.ButtonItem
		Private colorPickerCustomScheme As DevComponents.DotNetBar.ColorPickerDropDown
		Private btiExit As DevComponents.DotNetBar.ButtonItem
		Private expBarGroupItemWorkflow As DevComponents.DotNetBar.ExplorerBarGroupItem
		Private expBarBtiMedium As DevComponents.DotNetBar.ButtonItem
		Private expBarBtiWorkflow As DevComponents.DotNetBar.ButtonItem
		Private expBarBtiResponse As DevComponents.DotNetBar.ButtonItem
		Private expBarBtiEndWorkflow As DevComponents.DotNetBar.ButtonItem
		Private expBarBtiWorkflowHistory As DevComponents.DotNetBar.ButtonItem
		Private btiEvent As DevComponents.DotNetBar.ButtonItem
		Private expBarGroupItemOtherActions As DevComponents.DotNetBar.ExplorerBarGroupItem
		Private crp As BriveViaLx.BelrovioPrintClass
		Private d As System.EventHandler
		Private f As System.EventHandler
		Private g As System.EventHandler

#End Region

#Region "Data Members"
		Private ResizeEnable As Boolean
		Private minTabIndexControl As System.Windows.Forms.Control
		Public FormTypeIDPicker As Integer
		Public PickerWhereClause As String
		Private NextStepProcessArray As System.Collections.ArrayList

		Public Account As AccountStruct

		''' <summary>
		''' This is a separate field and is not derived from ControlTypeIDArray.Count, so it changes
		''' only when it is assigned.
		''' </summary>
		Public ControlTypeIDArray_Count As Integer
		Public ControlTypeIDArray As ArrayList

		Public OLEConnectionString As String

		''' <summary>
		''' m_ProcessInstanceID and ProcessInstanceID are two independent Public fields, so
		''' assigning one leaves the other unchanged.
		''' </summary>
		Public m_EmployeeID As Integer
		Public m_UserID As Integer
		Public m_PositionID As Integer
		Public m_ProcessInstanceID As Integer

		Public ProcessInstanceID As Integer

		Private CurID As Integer
		Private InstallDirectory As String

		Private xCtrl As System.Windows.Forms.Control
		Private SelectedControl As System.Windows.Forms.Control
		Private formMode As Classes.Util.FormStatus
		Private OldHeight As Integer, OldWidth As Integer
		Private NormHeight As Integer, NormWidth As Integer
		Private Cols As Integer, Rows As Integer
		''' <summary>
		''' Cols and Rows are Integer, while ColWidth and RowHeight are Double, so a cell size can
		''' keep a fraction; for example, 100 divided by 3 holds 33.33 rather than 33.
		''' </summary>
		Private ColWidth As Double, RowHeight As Double

		'===================================================
		'Buttons Index on the active form . 0 means no button !
		Private CMD_EXIT_Index As Integer
		Private CMD_CANCEL_Index As Integer
		Private CMD_SAVE_Index As Integer
		Private CMD_TEMP_SAVE_Index As Integer
		Private CMD_SEARCH_Index As Integer
		Private CMD_FINAL_SAVE_Index As Integer
		Private CMD_NEW_Index As Integer
		Private CMD_EDIT_Index As Integer
		Private CMD_DELETE_Index As Integer
		Private CMD_PRINT_Index As Integer
		Private CMD_EVENT_Index As Integer
		Private CMD_BACK_TO_TEMP_SAVE_Index As Integer

		Private OldParentID As Integer
		'===================================================
#End Region

		''' <summary>
		''' Clean up any resources being used.
		''' </summary>
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			Try
				' Managed members are released only on an explicit Dispose call (disposing True),
				' not when the call comes from finalization.
				If disposing Then
					' components stays Nothing when it was never created, so the check avoids
					' calling Dispose on an empty reference.
					If Not (components Is Nothing) Then
						components.Dispose()
					End If
				End If
				' The base disposal runs whether disposing is True or False, and it runs after
				' components so that the form itself is released last.
				MyBase.Dispose(disposing)
			Catch

			End Try
		End Sub

#Region "Windows Form Designer generated code"
#End Region

	End Class
End Namespace
