Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Partial Friend Class Lexicon
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.Lexicon", GetType(Lexicon).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property _andNmore_() As String
            Get
                Return ResourceManager.GetString("_andNmore_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property _SeeDetails_() As String
            Get
                Return ResourceManager.GetString("_SeeDetails_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property _To() As String
            Get
                Return ResourceManager.GetString("To", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property _Total() As String
            Get
                Return ResourceManager.GetString("_Total", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property A3PaperSize() As String
            Get
                Return ResourceManager.GetString("A3PaperSize", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AboveBorderExemptionPercent() As String
            Get
                Return ResourceManager.GetString("AboveBorderExemptionPercent", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AbsenteesInAPeriod() As String
            Get
                Return ResourceManager.GetString("AbsenteesInAPeriod", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AbsentessInaPeriod() As String
            Get
                Return ResourceManager.GetString("AbsentessInaPeriod", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccidentCoveragePercent() As String
            Get
                Return ResourceManager.GetString("AccidentCoveragePercent", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Account() As String
            Get
                Return ResourceManager.GetString("Account", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Account_() As String
            Get
                Return ResourceManager.GetString("Account_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccountDescription() As String
            Get
                Return ResourceManager.GetString("AccountDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccountName() As String
            Get
                Return ResourceManager.GetString("AccountName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccountNameAlternate() As String
            Get
                Return ResourceManager.GetString("AccountNameAlternate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccountNo() As String
            Get
                Return ResourceManager.GetString("AccountNo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccountNumber() As String
            Get
                Return ResourceManager.GetString("AccountNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Accounts() As String
            Get
                Return ResourceManager.GetString("Accounts", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccrualDetails() As String
            Get
                Return ResourceManager.GetString("AccrualDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Accrued() As String
            Get
                Return ResourceManager.GetString("Accrued", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccruedDays() As String
            Get
                Return ResourceManager.GetString("AccruedDays", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccruedDaysZero() As String
            Get
                Return ResourceManager.GetString("AccruedDaysZero", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccruedHours() As String
            Get
                Return ResourceManager.GetString("AccruedHours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccruedOvertime() As String
            Get
                Return ResourceManager.GetString("AccruedOvertime", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AccruedVacationOnOffDaysPaid() As String
            Get
                Return ResourceManager.GetString("AccruedVacationOnOffDaysPaid", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Act_Sal() As String
            Get
                Return ResourceManager.GetString("Act_Sal", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActBasicSal() As String
            Get
                Return ResourceManager.GetString("ActBasicSal", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Action() As String
            Get
                Return ResourceManager.GetString("Action", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Active() As String
            Get
                Return ResourceManager.GetString("Active", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Actor() As String
            Get
                Return ResourceManager.GetString("Actor", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActorCollection() As String
            Get
                Return ResourceManager.GetString("ActorCollection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActorID() As String
            Get
                Return ResourceManager.GetString("ActorID", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ACTUAL() As String
            Get
                Return ResourceManager.GetString("ACTUAL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActualBasic() As String
            Get
                Return ResourceManager.GetString("ActualBasic", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActualBasicSalary() As String
            Get
                Return ResourceManager.GetString("ActualBasicSalary", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActualManning() As String
            Get
                Return ResourceManager.GetString("ActualManning", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActualMonthlyIncomeTax() As String
            Get
                Return ResourceManager.GetString("ActualMonthlyIncomeTax", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActualSalary() As String
            Get
                Return ResourceManager.GetString("ActualSalary", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ActualSalaryReport() As String
            Get
                Return ResourceManager.GetString("ActualSalaryReport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Add() As String
            Get
                Return ResourceManager.GetString("Add", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Add_Edit_Delete() As String
            Get
                Return ResourceManager.GetString("Add_Edit_Delete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddAdminUnit() As String
            Get
                Return ResourceManager.GetString("AddAdminUnit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddAdminUnitLevel() As String
            Get
                Return ResourceManager.GetString("AddAdminUnitLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property addagegroup() As String
            Get
                Return ResourceManager.GetString("addagegroup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddAllowance() As String
            Get
                Return ResourceManager.GetString("AddAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addatsamelevel() As String
            Get
                Return ResourceManager.GetString("Addatsamelevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddBank() As String
            Get
                Return ResourceManager.GetString("AddBank", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addbankbranch() As String
            Get
                Return ResourceManager.GetString("Addbankbranch", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addboaccount() As String
            Get
                Return ResourceManager.GetString("Addboaccount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addboallowancemapping() As String
            Get
                Return ResourceManager.GetString("Addboallowancemapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addbodeductionmapping() As String
            Get
                Return ResourceManager.GetString("Addbodeductionmapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addboduesalarymapping() As String
            Get
                Return ResourceManager.GetString("Addboduesalarymapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addboindemnitymapping() As String
            Get
                Return ResourceManager.GetString("Addboindemnitymapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddBonusSalaryRule() As String
            Get
                Return ResourceManager.GetString("AddBonusSalaryRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addbostatisticmapping() As String
            Get
                Return ResourceManager.GetString("Addbostatisticmapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addbotcodesetup() As String
            Get
                Return ResourceManager.GetString("Addbotcodesetup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addboticketmapping() As String
            Get
                Return ResourceManager.GetString("Addboticketmapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addbovacationtypemapping() As String
            Get
                Return ResourceManager.GetString("Addbovacationtypemapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addbovouchertypesetup() As String
            Get
                Return ResourceManager.GetString("Addbovouchertypesetup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddBranchTo_() As String
            Get
                Return ResourceManager.GetString("AddBranchTo_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property addcategory() As String
            Get
                Return ResourceManager.GetString("addcategory", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddChild() As String
            Get
                Return ResourceManager.GetString("AddChild", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddContractType() As String
            Get
                Return ResourceManager.GetString("AddContractType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addcostitem() As String
            Get
                Return ResourceManager.GetString("Addcostitem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addcoursestate() As String
            Get
                Return ResourceManager.GetString("Addcoursestate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddCustodyitem() As String
            Get
                Return ResourceManager.GetString("AddCustodyitem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddCustomeDataSource() As String
            Get
                Return ResourceManager.GetString("AddCustomeDataSource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddCustomReport() As String
            Get
                Return ResourceManager.GetString("AddCustomReport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddCustomReportComputedField() As String
            Get
                Return ResourceManager.GetString("AddCustomReportComputedField", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddDeduction() As String
            Get
                Return ResourceManager.GetString("AddDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddDegree() As String
            Get
                Return ResourceManager.GetString("AddDegree", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddDegrees() As String
            Get
                Return ResourceManager.GetString("AddDegrees", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddDependants() As String
            Get
                Return ResourceManager.GetString("AddDependants", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddDocument() As String
            Get
                Return ResourceManager.GetString("AddDocument", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Added() As String
            Get
                Return ResourceManager.GetString("Added", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddedBySystem() As String
            Get
                Return ResourceManager.GetString("AddedBySystem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddedByTK() As String
            Get
                Return ResourceManager.GetString("AddedByTK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddedThisMonth() As String
            Get
                Return ResourceManager.GetString("AddedThisMonth", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddedTo() As String
            Get
                Return ResourceManager.GetString("AddedTo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addemailrule() As String
            Get
                Return ResourceManager.GetString("Addemailrule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddEmployee() As String
            Get
                Return ResourceManager.GetString("AddEmployee", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddEmployeeMovement() As String
            Get
                Return ResourceManager.GetString("AddEmployeeMovement", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddEmployeePrePayment() As String
            Get
                Return ResourceManager.GetString("AddEmployeePrePayment", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddEmployeeProfile() As String
            Get
                Return ResourceManager.GetString("AddEmployeeProfile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addemployeerecognitions() As String
            Get
                Return ResourceManager.GetString("Addemployeerecognitions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddEmployeeSuspension() As String
            Get
                Return ResourceManager.GetString("AddEmployeeSuspension", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property addemployeesuspensions() As String
            Get
                Return ResourceManager.GetString("addemployeesuspensions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddEmployeeTicketView() As String
            Get
                Return ResourceManager.GetString("AddEmployeeTicketView", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addemployeetype() As String
            Get
                Return ResourceManager.GetString("Addemployeetype", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddEmployeeVacationEntity() As String
            Get
                Return ResourceManager.GetString("AddEmployeeVacationEntity", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddEmployeeWarnings() As String
            Get
                Return ResourceManager.GetString("AddEmployeeWarnings", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddEmploymentChecklist() As String
            Get
                Return ResourceManager.GetString("AddEmploymentChecklist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddEventRule() As String
            Get
                Return ResourceManager.GetString("AddEventRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddEventRuleNotification() As String
            Get
                Return ResourceManager.GetString("AddEventRuleNotification", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addeventtype() As String
            Get
                Return ResourceManager.GetString("Addeventtype", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddFund() As String
            Get
                Return ResourceManager.GetString("AddFund", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddGrade() As String
            Get
                Return ResourceManager.GetString("AddGrade", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddGradeLevel() As String
            Get
                Return ResourceManager.GetString("AddGradeLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddHealthState() As String
            Get
                Return ResourceManager.GetString("AddHealthState", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddHirePoint() As String
            Get
                Return ResourceManager.GetString("AddHirePoint", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddHireSource() As String
            Get
                Return ResourceManager.GetString("AddHireSource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddIncomeTaxExemptionType() As String
            Get
                Return ResourceManager.GetString("AddIncomeTaxExemptionType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddIncomeTaxFamilyExemption() As String
            Get
                Return ResourceManager.GetString("AddIncomeTaxFamilyExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddIncomeTaxPersonalExemption() As String
            Get
                Return ResourceManager.GetString("AddIncomeTaxPersonalExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddIncomeTaxRule() As String
            Get
                Return ResourceManager.GetString("AddIncomeTaxRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddIncomeTaxSalaryExemption() As String
            Get
                Return ResourceManager.GetString("AddIncomeTaxSalaryExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddIncomeTaxSlice() As String
            Get
                Return ResourceManager.GetString("AddIncomeTaxSlice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddIncomeTaxSpecialExemption() As String
            Get
                Return ResourceManager.GetString("AddIncomeTaxSpecialExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addindemnityrule() As String
            Get
                Return ResourceManager.GetString("Addindemnityrule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property additem() As String
            Get
                Return ResourceManager.GetString("additem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddLanguage() As String
            Get
                Return ResourceManager.GetString("AddLanguage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddLanguages() As String
            Get
                Return ResourceManager.GetString("AddLanguages", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addleavetype() As String
            Get
                Return ResourceManager.GetString("Addleavetype", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addlinedetail() As String
            Get
                Return ResourceManager.GetString("Addlinedetail", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addloan() As String
            Get
                Return ResourceManager.GetString("Addloan", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddLoanType() As String
            Get
                Return ResourceManager.GetString("AddLoanType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addmainbank() As String
            Get
                Return ResourceManager.GetString("Addmainbank", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addmaindetails() As String
            Get
                Return ResourceManager.GetString("Addmaindetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddMIClass() As String
            Get
                Return ResourceManager.GetString("AddMIClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddMovementReason() As String
            Get
                Return ResourceManager.GetString("AddMovementReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddNotificationRule() As String
            Get
                Return ResourceManager.GetString("AddNotificationRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddOccupation() As String
            Get
                Return ResourceManager.GetString("AddOccupation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddOfficialDocumentType() As String
            Get
                Return ResourceManager.GetString("AddOfficialDocumentType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addoverallevaluation() As String
            Get
                Return ResourceManager.GetString("Addoverallevaluation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addpermissiongroup() As String
            Get
                Return ResourceManager.GetString("Addpermissiongroup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddPrevJobs() As String
            Get
                Return ResourceManager.GetString("AddPrevJobs", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddProperty() As String
            Get
                Return ResourceManager.GetString("AddProperty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddPropertyAllowance() As String
            Get
                Return ResourceManager.GetString("AddPropertyAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addpropertycurrency() As String
            Get
                Return ResourceManager.GetString("Addpropertycurrency", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddPropertyDeduction() As String
            Get
                Return ResourceManager.GetString("AddPropertyDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addpublicholiday() As String
            Get
                Return ResourceManager.GetString("Addpublicholiday", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddRecognitionReason() As String
            Get
                Return ResourceManager.GetString("AddRecognitionReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddReligion() As String
            Get
                Return ResourceManager.GetString("AddReligion", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Address() As String
            Get
                Return ResourceManager.GetString("Address", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddressAlternate() As String
            Get
                Return ResourceManager.GetString("AddressAlternate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addrole() As String
            Get
                Return ResourceManager.GetString("Addrole", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property addsalaries() As String
            Get
                Return ResourceManager.GetString("addsalaries", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddSalutation() As String
            Get
                Return ResourceManager.GetString("AddSalutation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddSchoolType() As String
            Get
                Return ResourceManager.GetString("AddSchoolType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddSCPointRule() As String
            Get
                Return ResourceManager.GetString("AddSCPointRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addsocialsecurityexemption() As String
            Get
                Return ResourceManager.GetString("Addsocialsecurityexemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddSponser() As String
            Get
                Return ResourceManager.GetString("AddSponser", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddSSShareRule() As String
            Get
                Return ResourceManager.GetString("AddSSShareRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddSSShareType() As String
            Get
                Return ResourceManager.GetString("AddSSShareType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddStaffHousing() As String
            Get
                Return ResourceManager.GetString("AddStaffHousing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddTaxSlice() As String
            Get
                Return ResourceManager.GetString("AddTaxSlice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddTerminationReason() As String
            Get
                Return ResourceManager.GetString("AddTerminationReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addticket() As String
            Get
                Return ResourceManager.GetString("Addticket", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addticketclass() As String
            Get
                Return ResourceManager.GetString("Addticketclass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addticketsector() As String
            Get
                Return ResourceManager.GetString("Addticketsector", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addtkdevice() As String
            Get
                Return ResourceManager.GetString("Addtkdevice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddTKInterface() As String
            Get
                Return ResourceManager.GetString("AddTKInterface", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addtklocation() As String
            Get
                Return ResourceManager.GetString("Addtklocation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddTKRecord() As String
            Get
                Return ResourceManager.GetString("AddTKRecord", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddTKShift() As String
            Get
                Return ResourceManager.GetString("AddTKShift", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addto() As String
            Get
                Return ResourceManager.GetString("Addto", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddtoAttendanceHours() As String
            Get
                Return ResourceManager.GetString("AddtoAttendanceHours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddToCollection() As String
            Get
                Return ResourceManager.GetString("AddToCollection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddtoExtraHours() As String
            Get
                Return ResourceManager.GetString("AddtoExtraHours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddToNewCollection() As String
            Get
                Return ResourceManager.GetString("AddToNewCollection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addtrcours() As String
            Get
                Return ResourceManager.GetString("Addtrcours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addtrinstitute() As String
            Get
                Return ResourceManager.GetString("Addtrinstitute", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addtrsubject() As String
            Get
                Return ResourceManager.GetString("Addtrsubject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addtutor() As String
            Get
                Return ResourceManager.GetString("Addtutor", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddUser() As String
            Get
                Return ResourceManager.GetString("AddUser", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addvacation() As String
            Get
                Return ResourceManager.GetString("Addvacation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddVacationType() As String
            Get
                Return ResourceManager.GetString("AddVacationType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddWarningReason() As String
            Get
                Return ResourceManager.GetString("AddWarningReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddWarningType() As String
            Get
                Return ResourceManager.GetString("AddWarningType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addwfemailtemplate() As String
            Get
                Return ResourceManager.GetString("Addwfemailtemplate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Addwfemailtemplaterule() As String
            Get
                Return ResourceManager.GetString("Addwfemailtemplaterule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddWFRequestType() As String
            Get
                Return ResourceManager.GetString("AddWFRequestType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AddWorkPermit() As String
            Get
                Return ResourceManager.GetString("AddWorkPermit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Adjust() As String
            Get
                Return ResourceManager.GetString("Adjust", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdjustForSalaryOverpayment() As String
            Get
                Return ResourceManager.GetString("AdjustForSalaryOverpayment", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Adjustment() As String
            Get
                Return ResourceManager.GetString("Adjustment", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdjustmentFlag() As String
            Get
                Return ResourceManager.GetString("AdjustmentFlag", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdjustStartTimeToShiftStartTime() As String
            Get
                Return ResourceManager.GetString("AdjustStartTimeToShiftStartTime", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnit() As String
            Get
                Return ResourceManager.GetString("AdminUnit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitChange() As String
            Get
                Return ResourceManager.GetString("AdminUnitChange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitCollection() As String
            Get
                Return ResourceManager.GetString("AdminUnitCollection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitCollection_() As String
            Get
                Return ResourceManager.GetString("AdminUnitCollection_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitDetails() As String
            Get
                Return ResourceManager.GetString("AdminUnitDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitFirstLevel() As String
            Get
                Return ResourceManager.GetString("AdminUnitFirstLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitHasLastLevelTransaction() As String
            Get
                Return ResourceManager.GetString("AdminUnitHasLastLevelTransaction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitLastLevel() As String
            Get
                Return ResourceManager.GetString("AdminUnitLastLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitLevel() As String
            Get
                Return ResourceManager.GetString("AdminUnitLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitLevelDetails() As String
            Get
                Return ResourceManager.GetString("AdminUnitLevelDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitLevels() As String
            Get
                Return ResourceManager.GetString("AdminUnitLevels", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitMaximumLevel() As String
            Get
                Return ResourceManager.GetString("AdminUnitMaximumLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitMinimumLevel() As String
            Get
                Return ResourceManager.GetString("AdminUnitMinimumLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnits() As String
            Get
                Return ResourceManager.GetString("AdminUnits", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitSecondLevel() As String
            Get
                Return ResourceManager.GetString("AdminUnitSecondLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitsMaximumLevelExceeded() As String
            Get
                Return ResourceManager.GetString("AdminUnitsMaximumLevelExceeded", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdminUnitThirdLevel() As String
            Get
                Return ResourceManager.GetString("AdminUnitThirdLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdultTicket() As String
            Get
                Return ResourceManager.GetString("AdultTicket", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdultTickets() As String
            Get
                Return ResourceManager.GetString("AdultTickets", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdvanceAmount() As String
            Get
                Return ResourceManager.GetString("AdvanceAmount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdvanceDate() As String
            Get
                Return ResourceManager.GetString("AdvanceDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdvancedFilter() As String
            Get
                Return ResourceManager.GetString("AdvancedFilter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdvanceMaximumDay() As String
            Get
                Return ResourceManager.GetString("AdvanceMaximumDay", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdvanceMaximumPercent() As String
            Get
                Return ResourceManager.GetString("AdvanceMaximumPercent", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdvanceMaximumPercentWithLoans() As String
            Get
                Return ResourceManager.GetString("AdvanceMaximumPercentWithLoans", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdvanceMinimumDay() As String
            Get
                Return ResourceManager.GetString("AdvanceMinimumDay", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdvanceMinimumDayCanNotBeGreaterThanAdvanceMaximumDay() As String
            Get
                Return ResourceManager.GetString("AdvanceMinimumDayCanNotBeGreaterThanAdvanceMaximumDay", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AffectsBenefits() As String
            Get
                Return ResourceManager.GetString("AffectsBenefits", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AffectsDueSalary() As String
            Get
                Return ResourceManager.GetString("AffectsDueSalary", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AffectsIndemnityCalculation() As String
            Get
                Return ResourceManager.GetString("AffectsIndemnityCalculation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AffectsOTCalculation() As String
            Get
                Return ResourceManager.GetString("AffectsOTCalculation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AffectsOvertimeCalculation() As String
            Get
                Return ResourceManager.GetString("AffectsOvertimeCalculation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AffectsVacationPaymentCalculation() As String
            Get
                Return ResourceManager.GetString("AffectsVacationPaymentCalculation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AfterBalance() As String
            Get
                Return ResourceManager.GetString("AfterBalance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AgeGroup() As String
            Get
                Return ResourceManager.GetString("AgeGroup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AgeGroupCode() As String
            Get
                Return ResourceManager.GetString("AgeGroupCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Agegroupdetails() As String
            Get
                Return ResourceManager.GetString("Agegroupdetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AgeGroupName() As String
            Get
                Return ResourceManager.GetString("AgeGroupName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AgeGroupReport() As String
            Get
                Return ResourceManager.GetString("AgeGroupReport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AgeGroups() As String
            Get
                Return ResourceManager.GetString("AgeGroups", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AgeLimit() As String
            Get
                Return ResourceManager.GetString("AgeLimit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Alert() As String
            Get
                Return ResourceManager.GetString("Alert", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlertAge() As String
            Get
                Return ResourceManager.GetString("AlertAge", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlertDays() As String
            Get
                Return ResourceManager.GetString("AlertDays", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlertMedicalInsuranceDays() As String
            Get
                Return ResourceManager.GetString("AlertMedicalInsuranceDays", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlertName() As String
            Get
                Return ResourceManager.GetString("AlertName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlertOffdaysMaxMonths() As String
            Get
                Return ResourceManager.GetString("AlertOffdaysMaxMonths", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlertOvertimeMaxMonths() As String
            Get
                Return ResourceManager.GetString("AlertOvertimeMaxMonths", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlertProbationDays() As String
            Get
                Return ResourceManager.GetString("AlertProbationDays", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Alerts() As String
            Get
                Return ResourceManager.GetString("Alerts", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AlertServiceYears() As String
            Get
                Return ResourceManager.GetString("AlertServiceYears", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property All() As String
            Get
                Return ResourceManager.GetString("All", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AllChangesWillBediscarded() As String
            Get
                Return ResourceManager.GetString("AllChangesWillBediscarded", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AllCurrenciesInOneFile() As String
            Get
                Return ResourceManager.GetString("AllCurrenciesInOneFile", resourceCulture)
            End Get
        End Property
        
    End Class
End Namespace
