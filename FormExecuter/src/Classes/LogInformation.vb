' Holds audit data for one record: its creator, last and previous updater, final saver and
' returner, together with the company and form type. Each date is kept both as a Date and as a
' string made by Util.ChrisToPars from that date.
Namespace Classes
Public Structure LogInformation
	Public TableName As String
	Public ID As Long
	Public Code As String
	Public FormTypeID As Long
	Public Description As String
	Public CreatorUserID As Long
	Public CreateDate As Date
	Public PVCreateDate As String
	Public LastUpdaterUserID As Long
	Public LastUpdateDate As Date
	Public PVLastUpdateDate As String
	Public BeforeLastUpdaterUserID As Long
	Public BeforeLastUpdateDate As Date
	Public PVBeforeLastUpdateDate As String
	Public CompanyID As Long
	Public FinalSaveUserID As Long
	Public FinalSaveDate As Date
	Public PVFinalSaveDate As String
	Public ReturnToTempUserID As Long
	Public ReturnToTempDate As Date
	Public PVReturnToTempDate As String

	''' <summary>
	''' Sets every user and record ID to -1 and every date to today, with each string date built
	''' from the same day. Because this is a Structure, calling Clear on a copy leaves the original
	''' unchanged.
	''' </summary>
	Public Sub Clear()
		Me.TableName = ""
		Me.ID = -1
		Me.Code = ""
		Me.FormTypeID = -1
		Me.Description = ""
		Me.CreatorUserID = -1
		Me.CreateDate = Date.Today()
		Me.PVCreateDate = Util.ChrisToPars(Date.Today())
		Me.LastUpdaterUserID = -1
		Me.LastUpdateDate = Date.Today()
		Me.PVLastUpdateDate = Util.ChrisToPars(Date.Today())
		Me.BeforeLastUpdaterUserID = -1
		Me.BeforeLastUpdateDate = Date.Today()
		Me.PVBeforeLastUpdateDate = Util.ChrisToPars(Date.Today())
		Me.CompanyID = -1
		Me.FinalSaveUserID = -1
		Me.FinalSaveDate = Date.Today()
		Me.PVFinalSaveDate = Util.ChrisToPars(Date.Today())
		Me.ReturnToTempUserID = -1
		Me.ReturnToTempDate = Date.Today()
		Me.PVReturnToTempDate = Util.ChrisToPars(Date.Today())
	End Sub
End Structure
End Namespace
