' Builds the rows of a new-hire workflow report by joining each selected workflow request with two
' views of the same employee. Before the loop it loads the basic employee details for the report's
' ClusterCode and PropertyCode once, using occupations, grades and FilterView. It passes that list
' through FunctionsModule.ApplyThreeLevelAdminUnitView. Each request in WFRequestEntities then
' yields one NewHire.Employee row. Identity and Description come from the request. Unit, grade,
' currency and salary fields come from the preloaded list. Personal, contract and ticket fields
' come from a separate ST.GetEmployee lookup for each request.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.HR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports.CustomReport.DataSource.WFRequest
''' <summary>
''' Construction passes all four arguments unchanged to Base.WFRequest. GetDataSource reads
''' WFRequestEntities, ClusterCode, PropertyCode and FilterView, which this class does not declare.
''' </summary>
Public Class NewHireRequest : Inherits Base.WFRequest

    Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub

    ''' <summary>
    ''' Returns a List(Of Custom.Workflow.NewHire.Employee) typed as Object, with one row per
    ''' request in the order WFRequestEntities yields them, even when neither employee lookup finds
    ''' a match.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object

        Dim ReturnValue As New List(Of Reports.Views.Custom.Workflow.NewHire.Employee)

        ' The list is loaded once for the whole report rather than once per request, so each
        ' request later costs only an in-memory search of it. An employee not returned by
        ' GetEmployeeBasicDetails for this cluster and property gets a row without basic details.
        Dim EmployeeList As List(Of Reports.Views.BuiltIn.HR.Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True).GetEmployeeBasicDetails(ST.GetOccupations(ClusterCode, PropertyCode), ST.GetGrades(ClusterCode, PropertyCode), FilterView).ToList
        ' This call runs before the loop, so anything it does to EmployeeList is already in place
        ' when the Level1 to Level3 and employee unit fields are copied into rows.
        Call FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, EmployeeList)

        For Each WFRequestItem In WFRequestEntities
            ' A new instance for each request keeps details parsed from one request from carrying
            ' into the next. Only its Description is used below.
            Dim ExtendedRequest As New Raldano.Bayan.Entities.Extensions.WFRequests.NewHireRequest

            ExtendedRequest.FillDetails(WFRequestItem.RequestDetails)

            Dim DataRow As New Reports.Views.Custom.Workflow.NewHire.Employee

            ' Cluster, property and employee number on the row come from the request itself, not
            ' from the report's ClusterCode and PropertyCode that the lookups below use.
            DataRow.ClusterCode = WFRequestItem.ClusterCode
            DataRow.PropertyCode = WFRequestItem.PropertyCode
            DataRow.EmployeeNumber = WFRequestItem.EmployeeNumber

            DataRow.RequestID = WFRequestItem.RequestID

            DataRow.Description = ExtendedRequest.Description

            ' Matches on EmployeeNumber alone within the preloaded list. SingleOrDefault gives
            ' Nothing when no entry matches. It throws InvalidOperationException if two entries
            ' share the number, which stops the whole report.
            Dim EmployeeBasicDetailsItem As Reports.Views.BuiltIn.HR.Employee = EmployeeList.Where(Function(x) x.EmployeeNumber = WFRequestItem.EmployeeNumber).SingleOrDefault

            ' With no match, every field in this block keeps the row's default value, so a row can
            ' carry request data and personal details yet no grade, unit, currency or salary.
            If EmployeeBasicDetailsItem IsNot Nothing Then

                DataRow.EmployeeShortName = EmployeeBasicDetailsItem.EmployeeShortName
                DataRow.EmployeeStandardName = EmployeeBasicDetailsItem.EmployeeStandardName
                DataRow.EmployeeFullName = EmployeeBasicDetailsItem.EmployeeFullName
                DataRow.EmployeeShortNameAlternate = EmployeeBasicDetailsItem.EmployeeShortNameAlternate
                DataRow.EmployeeStandardNameAlternate = EmployeeBasicDetailsItem.EmployeeStandardNameAlternate
                DataRow.EmployeeFullNameAlternate = EmployeeBasicDetailsItem.EmployeeFullNameAlternate

                DataRow.Level1UnitCode = EmployeeBasicDetailsItem.Level1UnitCode
                DataRow.Level1UnitName = EmployeeBasicDetailsItem.Level1UnitName
                DataRow.Level1UnitNameAlternate = EmployeeBasicDetailsItem.Level1UnitNameAlternate
                DataRow.Level1UnitRecordOrder = EmployeeBasicDetailsItem.Level1UnitRecordOrder
                DataRow.Level2UnitCode = EmployeeBasicDetailsItem.Level2UnitCode
                DataRow.Level2UnitName = EmployeeBasicDetailsItem.Level2UnitName
                DataRow.Level2UnitNameAlternate = EmployeeBasicDetailsItem.Level2UnitNameAlternate
                DataRow.Level2UnitRecordOrder = EmployeeBasicDetailsItem.Level2UnitRecordOrder
                DataRow.Level3UnitCode = EmployeeBasicDetailsItem.Level3UnitCode
                DataRow.Level3UnitName = EmployeeBasicDetailsItem.Level3UnitName
                DataRow.Level3UnitNameAlternate = EmployeeBasicDetailsItem.Level3UnitNameAlternate
                DataRow.Level3UnitRecordOrder = EmployeeBasicDetailsItem.Level3UnitRecordOrder
                DataRow.EmployeeUnitCode = EmployeeBasicDetailsItem.EmployeeUnitCode
                DataRow.EmployeeUnitID = EmployeeBasicDetailsItem.EmployeeUnitID
                DataRow.EmployeeUnitName = EmployeeBasicDetailsItem.EmployeeUnitName
                DataRow.EmployeeUnitNameAlternate = EmployeeBasicDetailsItem.EmployeeUnitNameAlternate
                DataRow.EmployeeUnitRecordOrder = EmployeeBasicDetailsItem.EmployeeUnitRecordOrder

                DataRow.GradeCode = EmployeeBasicDetailsItem.GradeCode
                DataRow.GradeName = EmployeeBasicDetailsItem.GradeName
                DataRow.GradeNameAlternate = EmployeeBasicDetailsItem.GradeNameAlternate
                DataRow.OccupationCode = EmployeeBasicDetailsItem.OccupationCode
                DataRow.OccupationName = EmployeeBasicDetailsItem.OccupationName
                DataRow.OccupationNameAlternate = EmployeeBasicDetailsItem.OccupationNameAlternate

                DataRow.EmployeeTypeCode = EmployeeBasicDetailsItem.EmployeeTypeCode
                DataRow.EmployeeTypeName = EmployeeBasicDetailsItem.EmployeeTypeName
                DataRow.EmployeeTypeNameAlternate = EmployeeBasicDetailsItem.EmployeeTypeNameAlternate

                DataRow.EmployeeStateCode = EmployeeBasicDetailsItem.EmployeeStateCode
                DataRow.EmployeeStateName = EmployeeBasicDetailsItem.EmployeeStateName
                DataRow.EmployeeStateNameAlternate = EmployeeBasicDetailsItem.EmployeeStateNameAlternate

                DataRow.CurrencyCode = EmployeeBasicDetailsItem.CurrencyCode
                DataRow.CurrencyName = EmployeeBasicDetailsItem.CurrencyName
                DataRow.CurrencyNameAlternate = EmployeeBasicDetailsItem.CurrencyNameAlternate
                DataRow.CurrencyDecimals = EmployeeBasicDetailsItem.CurrencyDecimals
                DataRow.CurrencyFormat = EmployeeBasicDetailsItem.CurrencyFormat

                DataRow.Archived = EmployeeBasicDetailsItem.Archived
                DataRow.TerminationDate = EmployeeBasicDetailsItem.TerminationDate
                ' CanViewSalaries is only copied; both salary figures below are copied whatever it
                ' holds.
                DataRow.CanViewSalaries = EmployeeBasicDetailsItem.CanViewSalaries
                DataRow.StartDate = EmployeeBasicDetailsItem.StartDate
                DataRow.StartBasicSalary = EmployeeBasicDetailsItem.StartBasicSalary
                DataRow.CurrentBasicSalary = EmployeeBasicDetailsItem.CurrentBasicSalary

            End If

            ' This lookup runs once per request, unlike the preloaded list. It uses the report's
            ' ClusterCode and PropertyCode together with the request's EmployeeNumber.
            Dim EmployeeDetailsItem As Entities.Employee = ST.GetEmployee(ClusterCode, PropertyCode, WFRequestItem.EmployeeNumber)

            ' A missing employee leaves every personal, contract and ticket field at its default,
            ' and the row is still added.
            If EmployeeDetailsItem IsNot Nothing Then

                DataRow.EmployeeName1 = EmployeeDetailsItem.EmployeeName1
                DataRow.EmployeeName2 = EmployeeDetailsItem.EmployeeName2
                DataRow.EmployeeName3 = EmployeeDetailsItem.EmployeeName3
                DataRow.EmployeeName4 = EmployeeDetailsItem.EmployeeName4

                DataRow.EmployeeNameAlternate1 = EmployeeDetailsItem.EmployeeName1Alternate
                DataRow.EmployeeNameAlternate2 = EmployeeDetailsItem.EmployeeName2Alternate
                DataRow.EmployeeNameAlternate3 = EmployeeDetailsItem.EmployeeName3Alternate
                DataRow.EmployeeNameAlternate4 = EmployeeDetailsItem.EmployeeName4Alternate

                ' Each lookup code is copied as it is. Its name fields are filled only when the
                ' code is not Nothing, because only then is the related Gender, Religion,
                ' Salutation or similar object read. A null code leaves both names empty.
                DataRow.GenderCode = EmployeeDetailsItem.GenderCode
                If EmployeeDetailsItem.GenderCode IsNot Nothing Then
                    DataRow.GenderName = EmployeeDetailsItem.Gender.GenderName
                    DataRow.GenderNameAlternate = EmployeeDetailsItem.Gender.GenderNameAlternate
                End If

                DataRow.ReligionCode = EmployeeDetailsItem.ReligionCode
                If EmployeeDetailsItem.ReligionCode IsNot Nothing Then
                    DataRow.ReligionName = EmployeeDetailsItem.Religion.ReligionName
                    DataRow.ReligionNameAlternate = EmployeeDetailsItem.Religion.ReligionNameAlternate
                End If

                DataRow.MaritalStateCode = EmployeeDetailsItem.MaritalStateCode
                ' Marital state names differ by gender. With MaritalStateCode set and GenderCode
                ' "F", the row takes MaritalStateNameF; with "M", it takes MaritalStateNameM. Any
                ' other or null gender leaves both names empty, while the code is still copied.
                If EmployeeDetailsItem.MaritalStateCode IsNot Nothing AndAlso EmployeeDetailsItem.GenderCode = "F" Then
                    DataRow.MaritalStateName = EmployeeDetailsItem.MaritalState.MaritalStateNameF
                    DataRow.MaritalStateNameAlternate = EmployeeDetailsItem.MaritalState.MaritalStateNameAlternateF
                ElseIf EmployeeDetailsItem.MaritalStateCode IsNot Nothing AndAlso EmployeeDetailsItem.GenderCode = "M" Then
                    DataRow.MaritalStateName = EmployeeDetailsItem.MaritalState.MaritalStateNameM
                    DataRow.MaritalStateNameAlternate = EmployeeDetailsItem.MaritalState.MaritalStateNameAlternateM
                End If

                DataRow.SalutationCode = EmployeeDetailsItem.SalutationCode
                If EmployeeDetailsItem.SalutationCode IsNot Nothing Then
                    DataRow.SalutationName = EmployeeDetailsItem.Salutation.SalutationName
                    DataRow.SalutationNameAlternate = EmployeeDetailsItem.Salutation.SalutationNameAlternate
                End If

                DataRow.TicketClassCode = EmployeeDetailsItem.TicketClassCode
                If EmployeeDetailsItem.TicketClassCode IsNot Nothing Then
                    DataRow.TicketClassName = EmployeeDetailsItem.TicketClass.ClassName
                    DataRow.TicketClassNameAlternate = EmployeeDetailsItem.TicketClass.ClassNameAlternate
                End If

                ' Nullable counts become 0 instead of staying empty. A stored Nothing gives 0 and
                ' a stored 12 gives 12, so an unset entitlement looks the same as a stored zero.
                DataRow.MonthsPerTicketEntitlement = If(EmployeeDetailsItem.MonthsPerTicketEntitlement Is Nothing, 0, CType(EmployeeDetailsItem.MonthsPerTicketEntitlement, Integer))

                DataRow.TicketSectorCode = EmployeeDetailsItem.TicketSectorCode
                If EmployeeDetailsItem.TicketSectorCode IsNot Nothing Then
                    DataRow.TicketSectorName = EmployeeDetailsItem.TicketSector.SectorName
                    DataRow.TicketSectorNameAlternate = EmployeeDetailsItem.TicketSector.SectorNameAlternate
                End If

                DataRow.MIClassCode = EmployeeDetailsItem.MIClassCode
                If EmployeeDetailsItem.MIClassCode IsNot Nothing Then
                    DataRow.MIClassName = EmployeeDetailsItem.MIClass.MIClassName
                    DataRow.MIClassNameAlternate = EmployeeDetailsItem.MIClass.MIClassNameAlternate
                End If

                ' Contract code, comments, reference and dates are copied even when ContractCode
                ' is Nothing; only the contract type names depend on it.
                DataRow.ContractCode = EmployeeDetailsItem.ContractCode
                DataRow.ContractComments = EmployeeDetailsItem.ContractComments
                DataRow.ContractReference = EmployeeDetailsItem.ContractReference
                DataRow.ContractStartDate = EmployeeDetailsItem.ContractStartDate
                DataRow.ContractEndDate = EmployeeDetailsItem.ContractEndDate
                If EmployeeDetailsItem.ContractCode IsNot Nothing Then
                    DataRow.ContractName = EmployeeDetailsItem.ContractType.ContractName
                    DataRow.ContractNameAlternate = EmployeeDetailsItem.ContractType.ContractNameAlternate
                End If

                DataRow.MIMember = EmployeeDetailsItem.MIMember
                DataRow.MINumber = EmployeeDetailsItem.MINumber
                DataRow.BloodTypeCode = EmployeeDetailsItem.BloodTypeCode
                DataRow.SCPoints = EmployeeDetailsItem.SCPoints
                DataRow.Address = EmployeeDetailsItem.Address
                DataRow.AddressAlternate = EmployeeDetailsItem.AddressAlternate
                DataRow.POBox = EmployeeDetailsItem.POBox
                DataRow.PostalCode = EmployeeDetailsItem.PostalCode
                DataRow.HomePhone = EmployeeDetailsItem.HomePhone
                DataRow.Email = EmployeeDetailsItem.Email
                DataRow.SSMember = EmployeeDetailsItem.SSMember
                DataRow.SSNumber = EmployeeDetailsItem.SSNumber
                ' A missing SSSalary is reported as 0 by the same rule. The Decimal conversion
                ' keeps any fraction.
                DataRow.SSSalary = If(EmployeeDetailsItem.SSSalary Is Nothing, 0, CType(EmployeeDetailsItem.SSSalary, Decimal))
                DataRow.MobileNumber = EmployeeDetailsItem.MobileNumber
                DataRow.MontherName = EmployeeDetailsItem.MotherName
                DataRow.OriginTown = EmployeeDetailsItem.OriginTown
                ' The off-day values follow the same rule, so an unset OffDay1, OffDay2 or
                ' OffDaysPerMonth reads as 0 and looks the same as a stored 0.
                DataRow.OffDay1 = If(EmployeeDetailsItem.OffDay1 Is Nothing, 0, CType(EmployeeDetailsItem.OffDay1, Integer))
                DataRow.OffDay2 = If(EmployeeDetailsItem.OffDay2 Is Nothing, 0, CType(EmployeeDetailsItem.OffDay2, Integer))
                DataRow.OffDaysPerMonth = If(EmployeeDetailsItem.OffDaysPerMonth Is Nothing, 0, CType(EmployeeDetailsItem.OffDaysPerMonth, Integer))
                DataRow.DICover = EmployeeDetailsItem.DICover
                DataRow.OICover = EmployeeDetailsItem.OICover
                DataRow.CorporateStartDate = EmployeeDetailsItem.CorporateStartDate
                DataRow.IndemnityStartDate = EmployeeDetailsItem.IndemnityStartDate

            End If

            ' The row is added whether or not either lookup succeeded, so the row count always
            ' equals the number of requests.
            ReturnValue.Add(DataRow)

        Next

        Return ReturnValue

    End Function

End Class
End Namespace
