' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportProcessingMethod.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports System.Drawing

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Base for report builders. Subclasses override the empty hook methods below, and Complie or
    ''' ApplyComponentStyles calls them in a fixed order against the StiReport held in Me.Report.
    ''' </summary>
    Public MustInherit Class ReportProcessingMethod
        Inherits BaseProcessingMethod

        ''' <summary>
        ''' ApplyStyle takes CellSize.CellTypeEnum, not this enum, even though the two share member
        ''' names.
        ''' </summary>
        Public Enum CellTypeEnum
            Header = 1
            Group = 2
            Data = 3
            Total = 4
        End Enum

        Public Enum CrossTabComponentType
            CrossTabRow = 1
            CrossTabTitleRow = 2
            CrossTabRowTotal = 3
        End Enum

        ''' <summary>
        ''' Sort spec built as alternating direction and field entries joined by |, e.g.
        ''' ASC|EmployeeNumber|ASC|StartDate. AddFieldToSortingString adds to it, ClearSortingString
        ''' resets it and ApplySortingArray reads it.
        ''' </summary>
        Dim SortingString As String

        Public NewPageBefore As Boolean
        Public PrintOnAllPages As Boolean
        Public UseMultiCurrencyFlag As Boolean
        ''' <summary>
        ''' When True, AngleCorrection keeps cross-tab row text horizontal whatever the grouping.
        ''' </summary>
        Public SummarizedReport As Boolean

        ''' <summary>
        ''' Set by Complie. The DependOnData format in AddConditionDispalyValueToCrossTabRow reads
        ''' entry 0, so that path needs at least one name here.
        ''' </summary>
        Public DataSetNames As List(Of String)

        ''' <summary>
        ''' Each ApplyStyle overload hands the work to CellSizeObject, passing it as its own first
        ''' argument. CellSizeObject must be assigned first, or the call fails with a null
        ''' reference.
        ''' </summary>
        Public Sub ApplyStyle(ByRef Control As Stimulsoft.Report.Components.StiGroupHeaderBand, CellType As CellSize.CellTypeEnum)
            Me.CellSizeObject.ApplyStyle(Me.CellSizeObject, Control, CellType)
        End Sub
        Public Sub ApplyStyle(ByRef Control As Stimulsoft.Report.Components.StiPanel, CellType As CellSize.CellTypeEnum)
            Me.CellSizeObject.ApplyStyle(Me.CellSizeObject, Control, CellType)
        End Sub

        ''' <summary>
        ''' Catch-all for other components: the band and panel overloads above win for those exact
        ''' types. This one defaults to data-cell styling with group index 0.
        ''' </summary>
        Public Sub ApplyStyle(ByRef Control As Object, Optional CellType As CellSize.CellTypeEnum = CellSize.CellTypeEnum.Data, Optional GroupIndex As Integer = 0)
            Me.CellSizeObject.ApplyStyle(Me.CellSizeObject, Control, CellType, GroupIndex)
        End Sub

        ''' <summary>
        ''' Prepares an already built report for styling without compiling it. It marks the report
        ''' as coming from a custom one, locates the cross tab when needed, then lets the subclass
        ''' find its components before styling them.
        ''' </summary>
        Public Sub ApplyComponentStyles(ByRef _Report As Stimulsoft.Report.StiReport)
            Me.Report = _Report
            Me.ReportComeFromCustom = True

            If Me.ReportType = ReportTypeEnum.CrossTab Then
                ' Cross_Tab1 is tried before CrossTab1, so a report holding both uses Cross_Tab1.
                ' A cross-tab report holding neither stops with NotImplementedException before any
                ' hook runs.
                If Not Me.Report.GetComponentByName("Cross_Tab1") Is Nothing Then
                    CorssTabID = "Cross_Tab1"
                ElseIf Not Me.Report.GetComponentByName("CrossTab1") Is Nothing Then
                    CorssTabID = "CrossTab1"
                Else
                    Throw New NotImplementedException
                End If
            End If

            SetComponents()
            SetComponentStyles()
        End Sub

        ''' <summary>
        ''' Build order: cross-tab setup or data-band grouping depending on report type, then
        ''' sorting, then lexicon text, then compilation. Compilation comes last so every edit above
        ''' is in the compiled report.
        ''' </summary>
        Public Overloads Sub Complie(ByRef _Report As Stimulsoft.Report.StiReport, ByRef DataSetNamesParameter As List(Of String))
            Me.Report = _Report
            Me.DataSetNames = DataSetNamesParameter


            If Me.ReportType = ReportTypeEnum.CrossTab Then
                If Not Me.Report.GetComponentByName("Cross_Tab1") Is Nothing Then
                    CorssTabID = "Cross_Tab1"
                ElseIf Not Me.Report.GetComponentByName("CrossTab1") Is Nothing Then
                    CorssTabID = "CrossTab1"
                Else
                    Throw New NotImplementedException
                End If
                ' Runs only after CorssTabID is set, so the override can look up the cross tab by
                ' that name.
                SetCorssTabComponents()
            End If

            If Me.ReportType = ReportTypeEnum.DataBand Then
                ' The data-band hooks always run in this fixed order, so an override may rely on
                ' the earlier ones having already run.
                SetGroupHeadersAndFooters()
                EnableGroups()
                SetGroupConditions()
                SetBreakPages()
                SetPrintOnAllPages()
            End If

            ' Runs for both report types. A type that is neither gets only sorting, lexicon and
            ' compilation.
            SetSorting()

            ApplyLexicon(Me.Report, Me.Lexicon)

            Me.Report.Compile()
        End Sub

        ''' <summary>
        ''' Fixed is 1 and the rest follow as 2 to 8. AddConditionDispalyValueToCrossTabRow acts
        ''' only on None, Fixed, FixedOnValue and DependOnData.
        ''' </summary>
        Public Enum FormatCellTypeEnum
            Fixed = 1
            DependOnData
            None
            FixedOnValue
            Field
            Format
            Expression
            MathExpression
        End Enum

        Public CellSizeObject As CellSize
        ''' <summary>
        ''' ApplyComponentStyles sets this True; Complie leaves it as it was.
        ''' </summary>
        Protected ReportComeFromCustom As Boolean
        Public LoadStyles As Boolean
        Public ReportStyle As ReportStyle

        Public AdminUnitsLevelName As Dictionary(Of Integer, AdminUnitsLevelNameView)


        ''' <summary>
        ''' Fields a report can sort or group by. Numbering is implicit from Currency = 1, so
        ''' inserting a member shifts every later value.
        ''' </summary>
        Public Enum FieldType
            Currency = 1
            Level1Unit
            Level2Unit
            Level3Unit
            LastLevelUnit
            Occupation

            EmployeeNumber
            EmployeeName
            StartDate
            DocumentNumber
            DependnatName
            DependantTypeCode
            AccountNumber
            Vacation
            BasicSalary
            Bank
            BankBranch
            TerminationDate

            BirthDate
            RecordType
            DetailCode
            TKDate
            GroupCode
            StartBasicSalary
            Grade
            PropertyCode
            DateIn
            TimeIn
        End Enum

        ''' <summary>
        ''' Member names go verbatim into report expressions through ToString, e.g.
        ''' {Employees.Level1UnitCode}, so each name must match a column of the data set. Renaming a
        ''' member changes the column the report reads.
        ''' </summary>
        Public Enum FieldName
            CurrencyCode = 1
            CurrencyName

            Level1UnitCode
            Level1UnitName
            Level1RecordOrder
            Level2UnitCode
            Level2UnitName
            Level2RecordOrder
            Level3UnitCode
            Level3UnitName
            Level3RecordOrder
            LastLevelUnitCode
            LastLevelUnitName
            LastLevelRecordOrder
            OccupationCode
            OccupationName

            EmployeeNumber
            EmployeeName
            StartDate
            DocumentNumber
            DependantNumber
            DependantName
            DependantTypeCode
            DependantTypeName
            AccountNumber
            AccountName
            BankCode
            BankName
            BankBranchCode
            BankBranchName
            VacationTypeName
            VacationTypeCode
            BasicSalary
            RecordTypeName
            DetailCode
            DetailName
            GroupName
            TypeName
            StartBasicSalary
            EmployeeStateName
            EmployeeTypeName
            GradeName
            GenderName
            MaritalStatusName
            NationalityName
            ReligionName

            BirthDate
            City
            Address
            BirthPlace
            POBox
            PostalCode
            HomePhone
            MobileNumber
            Email

            NationalNumber
            CorporateStartDate
            PassPortNumber
            PassPortExpDate
            PassPortIssueDate
            PassPortIssuePlace
            WorkPermitNumber
            WorkPermitExpDate
            ResidencyPermitNumber
            ResidencyPermitExpDate
            IDNumber
            IDExpDate
            FamilyBookNumber
            FamilyBookExpDate

            MIMember
            MIClass
            LifeInsurance
            PolicyNumber
            LifeInsuranceCoverage
            MedicalCheckupRequired
            MedicalCardIssueDate
            MedicalCardExpDate

            RoomNumber
            Accommodation
            GOSINumber
            IncomeTaxNumber
            SecurityPermitNumber
            SecurityPermitDdate
            LockerNumber
            LockerCombination

            Sponsor
            WorkPermitName
            HRRemarks
            BusinessEmail
            EmployeeInterfaceCode

            TicketSectorName
            TicketClassName

            AttendanceRecord
            DefaultShiftCode

            TKNumber
            TKNumber2
            TKShortCode
            BloodTypeCode
            SCPoints
            DueSalary
            SCAmount
            TotalAllowances
            TotalInKindAllowances
            GrossSalary
            TotalDeductions
            NetSalary
            SuspendSalary

            GOSIMember
            GOSIEnrollmentDate
            GOSISalary
            ReturnSS
            GOSIEmployeeShare
            GOSIEmployerShare

            DeductIncomeTax
            ReturnIncomeTax

            YearlyHouseRent
            MedicalExpenses
            FixedSCAmount
            ActualBasicSalary
            HouseLoanInterest

            GradeCode

            CurrentBasicSalary

            PropertyCode
            PropertyName

            'start of add and deduction report
            CashAllowanceAmount
            InkindAllowanceAmount
            DeductionAmount
            'end of add and deduction report
        End Enum

        ''' <summary>
        ''' Empty hooks follow, and a subclass overrides only those it needs. Shadows hides any
        ''' same-named member of BaseProcessingMethod, so a call made through a base-class reference
        ''' does not reach these overrides.
        ''' </summary>
        Public Overridable Shadows Sub SetComponents()

        End Sub

        Public Overridable Sub SetComponentStyles()

        End Sub
        ''' <summary>
        ''' ByRef lets an override change the caller's grouping choice; nothing in this class calls
        ''' it.
        ''' </summary>
        Public Overridable Sub SetBehavior(ByRef GroupOption As GroupByOptions)

        End Sub
        ''' <summary>
        ''' Sort and grouping choices for the hooks to read. AngleCorrection compares GroupByOption
        ''' to Employee by equality, so a combined value such as Employee Or Occupation does not
        ''' count as Employee.
        ''' </summary>
        Public ReportSortingValue As ReportSortingOption
        Public GroupBySortingValue As GroupBySortingOptions
        Public GroupByOption As GroupByOptions

        Public Overridable Sub SetGroupHeadersAndFooters()

        End Sub

        Public Overridable Shadows Sub SetCorssTabComponents()

        End Sub

        Public Overridable Sub EnableGroups()

        End Sub

        Public Overridable Sub SetGroupConditions()

        End Sub

        Public Overridable Sub SetSorting()

        End Sub

        Public Overridable Sub SetBreakPages()

        End Sub

        Public Overridable Sub SetPrintOnAllPages()

        End Sub

        ''' <summary>
        ''' Builds a single-field group condition. With DataSetName Employees and
        ''' FieldName.OccupationCode the expression is {Employees.OccupationCode}, and a new group
        ''' starts whenever that value changes.
        ''' </summary>
        Public Sub AddConditionToGroupHeader(ByRef GroupHeader As Stimulsoft.Report.Components.StiGroupHeaderBand, DataSetName As String, FieldName As FieldName)
            GroupHeader.Condition = New Stimulsoft.Report.Components.StiGroupConditionExpression("{" & DataSetName & "." & FieldName.ToString & "}")
        End Sub

        ''' <summary>
        ''' Two fields yield {DS.A}{DS.B}, one concatenated text, so the group breaks when either
        ''' field changes.
        ''' </summary>
        Public Sub AddConditionToGroupHeader(ByRef GroupHeader As Stimulsoft.Report.Components.StiGroupHeaderBand, DataSetName As String, FieldName1 As FieldName, FieldName2 As FieldName)
            GroupHeader.Condition = New Stimulsoft.Report.Components.StiGroupConditionExpression("{" & DataSetName & "." & FieldName1.ToString & "}{" & DataSetName & "." & FieldName2.ToString & "}")
        End Sub

        Public Sub ClearGroupHeaderCondition(ByRef GroupHeader As Stimulsoft.Report.Components.StiGroupHeaderBand)
            GroupHeader.Condition = Nothing
        End Sub

        ''' <summary>
        ''' Builds a row value from a comma-separated list of field names. Empty or null input
        ''' returns and keeps the old value; otherwise the value is reset first.
        ''' Level1UnitCode,EmployeeNumber with DataSetName Emp gives
        ''' {Emp.Level1UnitCode}{Emp.EmployeeNumber}, and spaces are not trimmed.
        ''' </summary>
        Public Sub AddConditionValueToCrossTabRow(ByRef CrossTabRow As Stimulsoft.Report.CrossTab.StiCrossRow, DataSetName As String, Fields As String)
            If String.IsNullOrEmpty(Fields) Then Exit Sub

            Dim _DisplayFields As String() = Fields.Split(","c)

            CrossTabRow.Value.Value = ""
            For Each Field In _DisplayFields
                CrossTabRow.Value.Value = CrossTabRow.Value.Value & "{" & DataSetName & "." & Field & "}"
            Next
        End Sub

        ''' <summary>
        ''' Replaces the row value outright with one field.
        ''' </summary>
        Public Sub AddConditionValueToCrossTabRow(ByRef CrossTabRow As Stimulsoft.Report.CrossTab.StiCrossRow, DataSetName As String, FieldName As FieldName)
            CrossTabRow.Value.Value = "{" & DataSetName & "." & FieldName.ToString & "}"
        End Sub

        Public Sub AddConditionValueToCrossTabRow(ByRef CrossTabRow As Stimulsoft.Report.CrossTab.StiCrossRow, DataSetName As String, FieldName As FieldName, FieldName2 As FieldName)
            CrossTabRow.Value.Value = "{" & DataSetName & "." & FieldName.ToString & "}{" & DataSetName & "." & FieldName2.ToString & "}"
        End Sub

        ''' <summary>
        ''' Sets only what the row shows; the value it groups on comes from
        ''' AddConditionValueToCrossTabRow.
        ''' </summary>
        Public Sub AddConditionDispalyValueToCrossTabRow(ByRef CrossTabRow As Stimulsoft.Report.CrossTab.StiCrossRow, DataSetName As String, FieldName As FieldName)
            CrossTabRow.DisplayValue.Value = "{" & DataSetName & "." & FieldName.ToString & "}"
        End Sub


        ''' <summary>
        ''' Applies DetailTab's format. If HaveFormatString is False, or FormatType is any other
        ''' member, the row is left unchanged.
        ''' </summary>
        Public Sub AddConditionDispalyValueToCrossTabRow(ByRef CrossTabRow As Stimulsoft.Report.CrossTab.StiCrossRow, ByRef DetailTab As DetailTab, DataSetName As String, FieldName As FieldName)
            If DetailTab.HaveFormatString Then
                Select Case DetailTab.FormatType
                    Case FormatCellTypeEnum.None
                        CrossTabRow.DisplayValue.Value = "{" & DataSetName & "." & FieldName.ToString & "}"

                    Case FormatCellTypeEnum.Fixed
                        ' Fixed puts the format on the row itself and leaves the display
                        ' expression plain.
                        CrossTabRow.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService(DetailTab.FormatString)
                        CrossTabRow.DisplayValue.Value = "{" & DataSetName & "." & FieldName.ToString & "}"

                    Case FormatCellTypeEnum.FixedOnValue
                        ' FixedOnValue formats inside the expression: FormatString N2 with
                        ' DataSetName Emp and BasicSalary gives
                        ' {Format("{0:N2}",Emp.BasicSalary)}.
                        CrossTabRow.DisplayValue.Value = "{Format(""{0:" & DetailTab.FormatString & "}""," & DataSetName & "." & FieldName.ToString & ")}"

                    Case FormatCellTypeEnum.DependOnData
                        ' DependOnData treats FormatString as a column of the first data set in
                        ' DataSetNames, so the format text comes from the data rather than being
                        ' fixed.
                        Dim NewExpression As String = "{" & DataSetNames(0) & "." & DetailTab.FormatString & "}"
                        CrossTabRow.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService(NewExpression)
                        CrossTabRow.DisplayValue.Value = "{" & DataSetName & "." & FieldName.ToString & "}"

                End Select
            End If
        End Sub

        Public Sub AddConditionDispalyValueToCrossTabRow(ByRef CrossTabRow As Stimulsoft.Report.CrossTab.StiCrossRow, DataSetName As String, FieldName As FieldName, FieldName2 As FieldName)
            CrossTabRow.DisplayValue.Value = "{" & DataSetName & "." & FieldName.ToString & "}{" & DataSetName & "." & FieldName2.ToString & "}"
        End Sub

        Public Sub DisableTotalCrossTabRow(ByRef CrossTabRow As Stimulsoft.Report.CrossTab.StiCrossRow)
            CrossTabRow.ShowTotal = False
        End Sub

        ''' <summary>
        ''' Row text stays horizontal for summarized reports or when grouping is exactly Employee;
        ''' otherwise it turns 90 degrees. The row and its text component always get the same angle.
        ''' </summary>
        Public Sub AngleCorrection(ByRef CrossTabRow As Stimulsoft.Report.CrossTab.StiCrossRow, ByRef TextComponent As Stimulsoft.Report.Components.StiText)
            If Me.SummarizedReport Then
                CrossTabRow.Angle = 0
                TextComponent.Angle = 0
            ElseIf Me.GroupByOption = GroupByOptions.Employee Then
                CrossTabRow.Angle = 0
                TextComponent.Angle = 0
            Else
                CrossTabRow.Angle = 90
                TextComponent.Angle = 90
            End If
        End Sub

        ''' <summary>
        ''' Blanks a row. The {""} expression yields an empty string for both value and display, the
        ''' total is hidden, the border has no sides so its colour never shows, and the empty brush
        ''' removes any fill.
        ''' </summary>
        Public Sub CleanCrossTabRow(ByRef CrossTabRow As Stimulsoft.Report.CrossTab.StiCrossRow)
            CrossTabRow.Value.Value = "{""""}"
            CrossTabRow.DisplayValue.Value = "{""""}"
            CrossTabRow.ShowTotal = False
            CrossTabRow.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, Color.FromArgb(255, 155, 155, 155), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black))
            CrossTabRow.Brush = New Stimulsoft.Base.Drawing.StiEmptyBrush()
        End Sub

        Public Sub CleanCrossTabTextComponent(ByRef TextComponent As Stimulsoft.Report.Components.StiText)
            TextComponent.Text.Value = ""
            TextComponent.Enabled = False
        End Sub

        ''' <summary>
        ''' Call this before building a new sort; otherwise AddFieldToSortingString appends to the
        ''' fields of the previous one.
        ''' </summary>
        Public Sub ClearSortingString()
            Me.SortingString = Nothing
        End Sub

        ''' <summary>
        ''' Every field is added ascending, and a null or empty name is ignored. Adding
        ''' EmployeeNumber then StartDate to an empty string gives ASC|EmployeeNumber|ASC|StartDate.
        ''' </summary>
        Public Sub AddFieldToSortingString(FieldName As String)
            If String.IsNullOrEmpty(Me.SortingString) Then
                If Not String.IsNullOrEmpty(FieldName) Then
                    Me.SortingString = "ASC|" & FieldName.ToString
                End If
            Else
                If Not String.IsNullOrEmpty(FieldName) Then
                    Me.SortingString = Me.SortingString & "|ASC|" & FieldName.ToString
                End If
            End If
        End Sub

        ''' <summary>
        ''' Works like the string overload, using the member name as the column. It needs no empty
        ''' check because an enum's ToString is never empty.
        ''' </summary>
        Public Sub AddFieldToSortingString(FieldName As FieldName)
            If String.IsNullOrEmpty(Me.SortingString) Then
                Me.SortingString = "ASC|" & FieldName.ToString
            Else
                Me.SortingString = Me.SortingString & "|ASC|" & FieldName.ToString
            End If
        End Sub

        ''' <summary>
        ''' Keeps the band's own sort entries first and appends this object's, so existing keys take
        ''' priority. A band sort of ASC, Level1UnitCode with SortingString ASC|EmployeeNumber
        ''' becomes ASC, Level1UnitCode, ASC, EmployeeNumber. An empty SortingString leaves the band
        ''' as it is.
        ''' </summary>
        Public Sub ApplySortingArray(ByRef DataBand As Stimulsoft.Report.Components.StiDataBand)
            If Not String.IsNullOrEmpty(Me.SortingString) Then
                Dim x As Integer
                Dim NewSortOrder As String = Nothing

                If DataBand.Sort.Length <> 0 Then
                    For x = 0 To DataBand.Sort.Length - 1
                        NewSortOrder &= DataBand.Sort(x) & "|"
                    Next
                End If

                ' SortingString is not cleared here, so a second call on the same band appends the
                ' same fields again.
                NewSortOrder &= Me.SortingString

                ' Splitting on | turns the joined text back into the alternating direction and
                ' field array the band holds.
                DataBand.Sort = NewSortOrder.Split("|"c)
            End If
        End Sub

    End Class
End Namespace
