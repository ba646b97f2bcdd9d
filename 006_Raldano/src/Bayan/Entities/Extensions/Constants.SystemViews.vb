' Builds fixed lookup lists for the views: notification states, overtime compensation methods,
' overtime types, payment durations, payroll calculation modes, payroll log states and report
' header positions. It also resolves reports against the reports XML. Each lookup constructor
' turns a code or number into a resource key and calls Resources.ResourceManager.GetResourceValue
' with that key, once for each culture. Each shared GetAll constructs its whole fixed set in a set
' order. Report instead maps between a report's ID and its Index through GetXMLAttribute, and
' filters the reports XML down to a fixed set of customizable report types, naming each from the
' Report resources.
Imports Raldano.Bayan.Enums

Namespace Bayan.Entities.Extensions
	Namespace SystemViews
		''' <summary>
		''' A notification state with a primary and an alternate-culture name; both names come from
		''' the same resource key and differ only by the culture passed.
		''' </summary>
		Public Class NotificationState

			Public Property ClusterCode As String
			Public Property NotificationStateID As Integer
			Public Property NotificationStateName As String
			Public Property NotificationStateNameAlternate As String

			''' <summary>
			''' Leaves every property at its default (ID 0, Nothing for each string), for callers
			''' that fill the object themselves.
			''' </summary>
			Sub New()

			End Sub

			Public Sub New(ByVal NotificationStateID As Integer, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
				Const ResourceType = Resources.ResourceType.Intial_Notification_State

				Me.NotificationStateID = NotificationStateID
				' The key is "I" plus the ID padded to two digits, so ID 3 reads "I03" and ID 12
				' reads "I12"; PadLeft never truncates, so 123 would read "I123".
				Me.NotificationStateName = Resources.ResourceManager.GetResourceValue(ResourceType, "I" & NotificationStateID.ToString.PadLeft(2, "0"), DefaultLanguageCultureCode)
				Me.NotificationStateNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, "I" & NotificationStateID.ToString.PadLeft(2, "0"), AlternateLanguageCultureCode)
			End Sub

			''' <summary>
			''' Returns a new list of states 1 to 4 in that order, so each call does eight resource
			''' lookups; no state outside 1–4 comes from here.
			''' </summary>
			Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of NotificationState)
				Dim Statuses As New List(Of NotificationState)

				Dim Status As New NotificationState(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				Statuses.Add(Status)
				Status = New NotificationState(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				Statuses.Add(Status)
				Status = New NotificationState(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				Statuses.Add(Status)
				Status = New NotificationState(4, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				Statuses.Add(Status)

				Return Statuses

			End Function
		End Class

		Public Class OvertimeCompensationMethod

			''' <summary>
			''' Same key scheme as NotificationState: ID 2 is looked up as "I02" in both cultures.
			''' </summary>
			Public Sub New(CompensationMethodID As Integer, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
				Const ResourceType = Resources.ResourceType.OverTimeCompensationMethod

				Me.CompensationMethodID = CompensationMethodID
				Me.CompensationMethodName = Resources.ResourceManager.GetResourceValue(ResourceType, "I" & CompensationMethodID.ToString.PadLeft(2, "0"), DefaultLanguageCultureCode)
				Me.CompensationMethodNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, "I" & CompensationMethodID.ToString.PadLeft(2, "0"), AlternateLanguageCultureCode)
			End Sub

			Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of OvertimeCompensationMethod)
				Dim List As New List(Of OvertimeCompensationMethod)

				' Only methods 1 and 2 are built, giving the keys "I01" and "I02".
				For Item = 1 To 2
					Dim Result As New OvertimeCompensationMethod(Item, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
					List.Add(Result)
				Next
				Return List
			End Function

			Public Property CompensationMethodID As Integer
			Public Property CompensationMethodName As String
			Public Property CompensationMethodNameAlternate As String
		End Class

		Public Class OvertimeType

			''' <summary>
			''' The code itself is the resource key, unpadded, so "N" is looked up as "N".
			''' </summary>
			Public Sub New(OvertimeTypeCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
				Const ResourceType = Resources.ResourceType.Overtime_Type

				Me.OvertimeTypeCode = OvertimeTypeCode
				Me.OvertimeTypeName = Resources.ResourceManager.GetResourceValue(ResourceType, OvertimeTypeCode, DefaultLanguageCultureCode)
				Me.OvertimeTypeNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, OvertimeTypeCode, AlternateLanguageCultureCode)
			End Sub

			''' <summary>
			''' The rate is set here, not in the constructor, so an OvertimeType built directly with
			''' New keeps OvertimeRate at 0, while those in this list carry N 1.25, H 1.5 and E 1.5.
			''' </summary>
			Public Shared Function GetAll(ByVal DefaultLanguageCode As String, ByVal AlternateLanguageCode As String) As List(Of OvertimeType)
				Dim Result As New List(Of OvertimeType)

				Dim OvertimeNormal As New OvertimeType("N", DefaultLanguageCode, AlternateLanguageCode)
				' The literal 1.25 converts to Decimal exactly, as does 1.5.
				OvertimeNormal.OvertimeRate = 1.25
				Result.Add(OvertimeNormal)
				Dim OvertimeHoliday As New OvertimeType("H", DefaultLanguageCode, AlternateLanguageCode)
				OvertimeHoliday.OvertimeRate = 1.5
				Result.Add(OvertimeHoliday)
				Dim OvertimeEmergency As New OvertimeType("E", DefaultLanguageCode, AlternateLanguageCode)
				OvertimeEmergency.OvertimeRate = 1.5
				Result.Add(OvertimeEmergency)

				Return Result
			End Function

			Public Property OvertimeTypeCode As String
			Public Property OvertimeTypeName As String
			Public Property OvertimeTypeNameAlternate As String
			Public Property OvertimeRate As Decimal
		End Class

		Public Class PaymentDuration
			''' <summary>
			''' The payment duration code is used unchanged as the resource key for both cultures.
			''' </summary>
			Public Sub New(ByVal PaymentDurationCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
				Const ResourceType = Resources.ResourceType.Payment_Duration

				Me.PaymentDurationCode = PaymentDurationCode
				Me.PaymentDurationName = Resources.ResourceManager.GetResourceValue(ResourceType, PaymentDurationCode, DefaultLanguageCultureCode)
				Me.PaymentDurationNameALternate = Resources.ResourceManager.GetResourceValue(ResourceType, PaymentDurationCode, AlternateLanguageCultureCode)
			End Sub

			''' <summary>
			''' Returns the codes "M", "D" and "H" in that order.
			''' </summary>
			Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of PaymentDuration)
				Dim List As New List(Of PaymentDuration)

				Dim DurationItem As New PaymentDuration("M", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				List.Add(DurationItem)
				DurationItem = New PaymentDuration("D", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				List.Add(DurationItem)
				DurationItem = New PaymentDuration("H", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				List.Add(DurationItem)

				Return List
			End Function

			Public Property PaymentDurationCode As String
			Public Property PaymentDurationName As String
			Public Property PaymentDurationNameALternate As String
		End Class

		Public Class PayrollCalculationMode

			''' <summary>
			''' Unlike the "I"-padded lookups, the key here is "M_" plus the unpadded ID, so mode 1
			''' is "M_1" and mode 12 would be "M_12".
			''' </summary>
			Public Sub New(CalculationModeID As Integer, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
				Const ResourceType = Resources.ResourceType.Payroll_Calculation_Mode

				Me.CalculationModeID = CalculationModeID
				Me.CalculationModeName = Resources.ResourceManager.GetResourceValue(ResourceType, "M_" & CalculationModeID, DefaultLanguageCultureCode)
				Me.CalculationModeNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, "M_" & CalculationModeID, AlternateLanguageCultureCode)
			End Sub

			''' <summary>
			''' Builds modes 1 and 2 only.
			''' </summary>
			Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of PayrollCalculationMode)
				Dim List As New List(Of PayrollCalculationMode)

				Dim CalculationMode As New PayrollCalculationMode(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				List.Add(CalculationMode)
				CalculationMode = New PayrollCalculationMode(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				List.Add(CalculationMode)

				Return List
			End Function

			Public Property CalculationModeID As Integer
			Public Property CalculationModeName As String
			Public Property CalculationModeNameAlternate As String
		End Class

		Public Class PayrollLogState
			''' <summary>
			''' CStr(StateID).PadLeft(2, "0") gives the same key that ToString gives in the classes
			''' above: state 3 is "I03".
			''' </summary>
			Public Sub New(StateID As Integer, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
				Const ResourceType = Resources.ResourceType.PayrollLog_State

				Me.StateID = StateID
				Me.StateName = Resources.ResourceManager.GetResourceValue(ResourceType, "I" & CStr(StateID).PadLeft(2, "0"), DefaultLanguageCultureCode)
				Me.StateNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, "I" & CStr(StateID).PadLeft(2, "0"), AlternateLanguageCultureCode)
			End Sub

			''' <summary>
			''' Returns states 1, 2 and 3 in that order.
			''' </summary>
			Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of PayrollLogState)
				Dim statesList As New List(Of PayrollLogState)
				Dim state As New PayrollLogState(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				statesList.Add(state)
				state = New PayrollLogState(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				statesList.Add(state)
				state = New PayrollLogState(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
				statesList.Add(state)
				Return statesList
			End Function

			Public Property StateID As Integer
			Public Property StateName As String
			Public Property StateNameAlternate As String
		End Class

		''' <summary>
		''' A report known both by its ReportType ID and by its Index in the reports XML; ReportName
		''' is filled only by GetCustomizableReports.
		''' </summary>
		Public Class Report

			Public Sub New()

			End Sub

			Public Property ReportID As Constants.ReportType
			Public Property ReportIndex As Integer
			Public Property ReportName As String

			''' <summary>
			''' Reads the Index attribute of the reports XML record whose ReportID attribute equals
			''' the given ID. Any failure of that lookup or of its conversion to ReportType is
			''' rethrown as CustomReportIndexDoseNotExistException carrying the ID, so callers see
			''' one exception type. ReportName stays Nothing.
			''' </summary>
			Public Shared Function GetReportByReportID(ByVal ReportID As Integer) As Report
				Dim ReportIndex As Constants.ReportType
				Try
					ReportIndex = Resources.ResourceManager.GetXMLAttribute(Resources.XmlType.Reports, "Index", "ReportID", ReportID)
				Catch ex As Exception
					Throw New CustomReportIndexDoseNotExistException(ReportID)
				End Try

				Dim Report As New Report
				Dim ResourceType = Resources.ResourceType.Report
				Report.ReportIndex = CType(ReportIndex, Integer)
				Report.ReportID = CType(ReportID, Constants.ReportType)
				Return Report
			End Function

			''' <summary>
			''' The reverse lookup: reads ReportID from the record whose Index attribute equals the
			''' index passed as text (5 becomes "5"). The exception here carries the index, not an
			''' ID.
			''' </summary>
			Public Shared Function GetReportByIndex(ByVal ReportIndex As Integer) As Report
				Dim ReportID As Constants.ReportType
				Try
					ReportID = Resources.ResourceManager.GetXMLAttribute(Resources.XmlType.Reports, "ReportID", "Index", CType(ReportIndex, String))
				Catch ex As Exception
					Throw New CustomReportIndexDoseNotExistException(ReportIndex)
				End Try
				Dim Report As New Report
				Dim ResourceType = Resources.ResourceType.Report
				Report.ReportIndex = ReportIndex
				Report.ReportID = ReportID
				Return Report

			End Function

			''' <summary>
			''' Collects report elements from two places in the reports XML, keeps those whose
			''' ReportID is customizable, and names each from the Report resources.
			''' </summary>
			Public Shared Function GetCustomizableReports() As List(Of Report)

				Dim ResourceType = Resources.XmlType.Reports
				Dim Root = Resources.ResourceManager.GetXMLRecords(ResourceType)

				' Items of the "Reports" item group sit two levels below it, hence
				' Elements().Elements(): the group, then its child elements, then their children.
				Dim Reports = (From Ig In Root.<ItemGroup> Where HasPermission(CType(Ig.Attribute("Index").Value, Integer)) AndAlso
						   Ig.Attribute("Name") = "Reports" Select Ig).Elements().Elements().ToList

				' For "MyServices" groups only the child named "WorkFlowReports" is taken, and its
				' direct children are the report items.
				Dim ReportsSummery = (From xx In (From Group In Root.<ItemGroup> Where HasPermission(CType(Group.Attribute("Index").Value, Integer)) AndAlso
							  Group.Attribute("Name") = "MyServices" Select Group).Elements() Where xx.Attribute("Name") = "WorkFlowReports").Elements().ToList
				' Union on XElement compares references, so an element reached by both queries
				' appears once, while two separate elements with equal attributes both stay.
				Reports = Reports.Union(ReportsSummery).ToList

				Dim Result As New List(Of Report)
				For Each Item In Reports
					' And does not short-circuit, so the Index attribute is parsed for every item
					' even when its ReportID is not customizable; a missing or non-numeric
					' ReportID or Index attribute throws here.
					If CheckIfIsCustomizableReport(CType(Item.Attribute("ReportID").Value, Integer)) And
						HasPermission(CType(Item.Attribute("Index").Value, Integer)) Then
						Dim Report As New Report
						With Report
							.ReportID = CType(Item.Attribute("ReportID").Value, Constants.ReportType)
							.ReportIndex = CType(Item.Attribute("Index").Value, Integer)
							' The Name attribute serves as the resource key for the display name.
							.ReportName = Resources.ResourceManager.GetResourceManagerObject(Resources.ResourceType.Report).GetString(Item.Attribute("Name").Value)
						End With
						Result.Add(Report)
					End If
				Next

				Return Result

			End Function

			''' <summary>
			''' Returns True for the 22 listed report types and False for any other, including an
			''' Integer that matches no member.
			''' </summary>
			Private Shared Function CheckIfIsCustomizableReport(ByVal ReportType As Constants.ReportType)
				Select Case ReportType
					Case Constants.ReportType.Payroll_Log_Report
						Return True
					Case Constants.ReportType.Employee_Product_Report
						Return True
					Case Constants.ReportType.Payroll_Cost_Report_ByHierarchy
						Return True
					Case Constants.ReportType.Payroll_Calculation_List_Report
						Return True
					Case Constants.ReportType.Loan_List_Report
						Return True
					Case Constants.ReportType.Loan_Details_Report
						Return True
					Case Constants.ReportType.New_Employee_Loans_List_Report
						Return True
					Case Constants.ReportType.Employee_Loans_Summary_Report
						Return True
					Case Constants.ReportType.Transferred_Employees_List_Report
						Return True
					Case Constants.ReportType.Employee_Strength_Report
						Return True
					Case Constants.ReportType.Summary_Payroll_By_Hierarchy_Report
						Return True
					Case Constants.ReportType.Secondment_To_Department_Report
						Return True
					Case Constants.ReportType.Secondment_From_Department_Report
						Return True
					Case Constants.ReportType.Ending_Secondment_Details_Report
						Return True
					Case Constants.ReportType.IncomingEmployeesToDepartment_Report
						Return True
					Case Constants.ReportType.Transferred_To_Department_of_Employee_List_Report
						Return True
					Case Constants.ReportType.Employee_Job_Data_Payroll_History_List_Report
						Return True
					Case Constants.ReportType.EmployeeSalaryList_Report
						Return True
					Case Constants.ReportType.Slamat_Guards_Report
						Return True
					Case Constants.ReportType.Order_Details
						Return True
					Case Constants.ReportType.Transportation_Requests_Report_By_Employee
						Return True
					Case Constants.ReportType.Transportation_Requests_Report_By_Organizational_Unit
						Return True
					Case Else
						Return False
				End Select
			End Function

			Private Shared Function HasPermission(ByVal Index As Integer)
				Return True
			End Function
		End Class

		Public Class ReportHeaderPosition

			''' <summary>
			''' Passes Nothing as the culture and keeps a single name, unlike the two-culture
			''' lookups above.
			''' </summary>
			Public Sub New(ByVal PositionCode As String)
				Const ResourceType = Resources.ResourceType.ReportHeaderPosition
				Me.PositionCode = PositionCode
				Me.PositionName = Resources.ResourceManager.GetResourceValue(ResourceType, PositionCode, Nothing)
			End Sub

			''' <summary>
			''' Returns "L", "R" and "C" in that order.
			''' </summary>
			Public Shared Function GetAll() As List(Of ReportHeaderPosition)
				Dim Result As New List(Of ReportHeaderPosition)
				Dim LeftReportHeaderPosition As New ReportHeaderPosition("L")
				Result.Add(LeftReportHeaderPosition)
				Dim RightReportHeaderPosition As New ReportHeaderPosition("R")
				Result.Add(RightReportHeaderPosition)
				Dim CenterReportHeaderPosition As New ReportHeaderPosition("C")
				Result.Add(CenterReportHeaderPosition)

				Return Result
			End Function

			Public Property PositionCode As String
			Public Property PositionName As String
		End Class
	End Namespace
End Namespace
