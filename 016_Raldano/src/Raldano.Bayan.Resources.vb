' Supplies localized text to the rest of the assembly through shared read-only String properties
' of Lexicon, each getter making one ResourceManager.GetString call with a fixed key and the
' culture held in resourceCulture. No getter stores its result, so every read is a fresh lookup,
' and assigning a new culture to resourceCulture changes what all later reads return at once. The
' getters share only those two members and need no call order; any property can be read first or
' repeatedly. The key literal in each getter, not the property identifier, decides which entry is
' fetched.
Namespace My.Resources

    Partial Friend Class Lexicon

        ''' <summary>
        ''' Fetches the entry stored under the exact key Tkdevices. The standard ResourceManager
        ''' compares keys case-sensitively unless its IgnoreCase flag is true, so an entry saved as
        ''' TKDevices would not match, and this getter would then return Nothing instead of
        ''' throwing.
        ''' </summary>
        Friend Shared ReadOnly Property Tkdevices() As String
            Get
                ' GetString starts at resourceCulture and falls back through parent cultures:
                ' given ar-SA it tries ar-SA, then ar, then the neutral resources, returning the
                ' first match. When resourceCulture is Nothing, the current thread's
                ' CurrentUICulture is the starting point instead.
                Return ResourceManager.GetString("Tkdevices", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Properties run in case-insensitive key order, which is why TKDrive follows Tkdevices:
        ''' tkde and tkdr share their first three letters, and at the fourth e sorts before r.
        ''' </summary>
        Friend Shared ReadOnly Property TKDrive() As String
            Get
                ' A missing TKDrive entry yields Nothing; VB's & operator treats Nothing as an
                ' empty string, so a caption built as Lexicon.TKDrive & ":" shows only the colon
                ' rather than failing.
                Return ResourceManager.GetString("TKDrive", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Nothing is cached between reads. A form that copies this string into a control once
        ''' keeps the old text after resourceCulture changes, while a later read of the property
        ''' returns the text for the new culture.
        ''' </summary>
        Friend Shared ReadOnly Property TKInterfaceCode() As String
            Get
                ' The second argument is resourceCulture rather than an implicit culture, so a
                ' value assigned to it overrides the thread's UI culture for every property in the
                ' class together, not for this key alone.
                Return ResourceManager.GetString("TKInterfaceCode", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TKInterfaceCode_EditForm is its own key, not a variant computed from TKInterfaceCode;
        ''' the two entries can hold different text, and removing this one makes only this getter
        ''' return Nothing while TKInterfaceCode still resolves.
        ''' </summary>
        Friend Shared ReadOnly Property TKInterfaceCode_EditForm() As String
            Get
                Return ResourceManager.GetString("TKInterfaceCode_EditForm", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Callers must allow for Nothing: a call such as Lexicon.TKInterfaceDetails.Trim() throws
        ''' NullReferenceException when the key is absent from every culture, whereas
        ''' String.IsNullOrEmpty or &amp; concatenation tolerate it.
        ''' </summary>
        Friend Shared ReadOnly Property TKInterfaceDetails() As String
            Get
                Return ResourceManager.GetString("TKInterfaceDetails", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Here the identifier and the key literal happen to match, but only the literal drives the
        ''' lookup; the identifier is merely what callers compile against.
        ''' </summary>
        Friend Shared ReadOnly Property TKInterfaceName() As String
            Get
                Return ResourceManager.GetString("TKInterfaceName", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Renaming this property with a refactoring tool updates call sites but not the literal
        ''' TKInterfaceName_EditForm, so the getter keeps reading the same entry; editing only the
        ''' literal instead silently redirects it to another entry.
        ''' </summary>
        Friend Shared ReadOnly Property TKInterfaceName_EditForm() As String
            Get
                ' Because the property is Shared, it reads class-level state only, so every caller
                ' in the assembly sees the same culture choice; the only per-thread variation
                ' comes from the CurrentUICulture fallback when resourceCulture is Nothing.
                Return ResourceManager.GetString("TKInterfaceName_EditForm", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The key carries both the Alternate infix and the _EditForm suffix as plain text; no code
        ''' here splits, combines or derives keys, so each variant needs its own literal and its own
        ''' entry.
        ''' </summary>
        Friend Shared ReadOnly Property TKInterfaceNameAlternate_EditForm() As String
            Get
                Return ResourceManager.GetString("TKInterfaceNameAlternate_EditForm", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The value comes from a run-time call, so it is not a constant and cannot appear in a
        ''' Const declaration, an Optional parameter default or an attribute argument; callers have
        ''' to read it at run time.
        ''' </summary>
        Friend Shared ReadOnly Property TKInterfaces() As String
            Get
                ' If the entry under TKInterfaces holds something other than a string, such as an
                ' image, GetString throws InvalidOperationException rather than converting it, so
                ' the key must map to string data.
                Return ResourceManager.GetString("TKInterfaces", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' VB identifiers ignore case, so a second key differing from Tklocationdetails only in
        ''' capitals, for example TkLocationDetails, could not get a property with a matching name
        ''' in this class and would need a different identifier.
        ''' </summary>
        Friend Shared ReadOnly Property Tklocationdetails() As String
            Get
                Return ResourceManager.GetString("Tklocationdetails", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Tklocations sorts after Tklocationdetails: comparing tklocationd with tklocations, the
        ''' first ten letters agree and at the eleventh d sorts before s.
        ''' </summary>
        Friend Shared ReadOnly Property Tklocations() As String
            Get
                Return ResourceManager.GetString("Tklocations", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Each getter is independent and holds no state of its own, so properties can be read in
        ''' any order and from anywhere in the assembly with no setup beyond what ResourceManager
        ''' itself needs.
        ''' </summary>
        Friend Shared ReadOnly Property TKNotes() As String
            Get
                Return ResourceManager.GetString("TKNotes", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TKNumber, TKNumber_, TKNumber2 and TKNumber2_ are four unrelated keys; digits and
        ''' underscores are part of the key text, so each of these getters reads a different entry.
        ''' </summary>
        Friend Shared ReadOnly Property TKNumber() As String
            Get
                Return ResourceManager.GetString("TKNumber", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The trailing underscore is an ordinary identifier character here; VB treats an
        ''' underscore as line continuation only when white space precedes it at the end of a line.
        ''' </summary>
        Friend Shared ReadOnly Property TKNumber_() As String
            Get
                Return ResourceManager.GetString("TKNumber_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKNumber2() As String
            Get
                Return ResourceManager.GetString("TKNumber2", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The key is TKNumber2_ including the underscore; a resource entry named TKNumber2 without
        ''' it satisfies the getter above, not this one.
        ''' </summary>
        Friend Shared ReadOnly Property TKNumber2_() As String
            Get
                Return ResourceManager.GetString("TKNumber2_", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Because the neutral resources are the last fallback, a translation that lacks
        ''' TKNumberSize still shows the neutral text rather than Nothing, provided the neutral set
        ''' defines the key.
        ''' </summary>
        Friend Shared ReadOnly Property TKNumberSize() As String
            Get
                Return ResourceManager.GetString("TKNumberSize", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TKRecordDetails, TKRecordLength and TKRecordPosition share a prefix only by name; each
        ''' has its own entry, and none is read or derived from another.
        ''' </summary>
        Friend Shared ReadOnly Property TKRecordDetails() As String
            Get
                Return ResourceManager.GetString("TKRecordDetails", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The stored text is returned exactly as held in the resources; this getter does no
        ''' trimming, case change or formatting.
        ''' </summary>
        Friend Shared ReadOnly Property TKRecordLength() As String
            Get
                Return ResourceManager.GetString("TKRecordLength", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKRecordPosition() As String
            Get
                Return ResourceManager.GetString("TKRecordPosition", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' When no resource set can be located even for the neutral culture, GetString throws
        ''' MissingManifestResourceException, so that failure appears on whichever property is read,
        ''' not just this one, and never as a Nothing result.
        ''' </summary>
        Friend Shared ReadOnly Property TKRecords() As String
            Get
                Return ResourceManager.GetString("TKRecords", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKShiftDetails() As String
            Get
                Return ResourceManager.GetString("TKShiftDetails", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TKShortCode and TKShortCode_ read two entries; a caller choosing between them must name
        ''' the property it wants, since nothing here maps one onto the other.
        ''' </summary>
        Friend Shared ReadOnly Property TKShortCode() As String
            Get
                Return ResourceManager.GetString("TKShortCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKShortCode_() As String
            Get
                Return ResourceManager.GetString("TKShortCode_", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Friend keeps the property visible only within this assembly, and Shared lets callers
        ''' write Lexicon.ToDate with no instance; code in other assemblies cannot reach these
        ''' strings through this class.
        ''' </summary>
        Friend Shared ReadOnly Property ToDate() As String
            Get
                Return ResourceManager.GetString("ToDate", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The To-prefixed keys ToDate, ToEmployee, ToLabel, ToMonth, ToMove and ToSalary each map
        ''' to one fixed entry; joining the text with a value such as an actual date is left to the
        ''' caller.
        ''' </summary>
        Friend Shared ReadOnly Property ToEmployee() As String
            Get
                Return ResourceManager.GetString("ToEmployee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToLabel() As String
            Get
                Return ResourceManager.GetString("ToLabel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToMonth() As String
            Get
                Return ResourceManager.GetString("ToMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToMove() As String
            Get
                Return ResourceManager.GetString("ToMove", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToSalary() As String
            Get
                Return ResourceManager.GetString("ToSalary", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The lookup compares the whole key with no prefix or partial matching, so an entry named
        ''' only Tosearchtype would not satisfy this getter, and the full mixed-case spelling must
        ''' be present in the resources.
        ''' </summary>
        Friend Shared ReadOnly Property Tosearchtypeandhitenter() As String
            Get
                Return ResourceManager.GetString("Tosearchtypeandhitenter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Total() As String
            Get
                Return ResourceManager.GetString("Total", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Total_ reads a different entry from Total above; the underscore changes the key, so the
        ''' two can carry different text in the same culture.
        ''' </summary>
        Friend Shared ReadOnly Property Total_() As String
            Get
                Return ResourceManager.GetString("Total_", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TotalAllow_ is not a shortened lookup of TotalAllowance or TotalAllowances; all three
        ''' are complete, distinct keys resolved separately.
        ''' </summary>
        Friend Shared ReadOnly Property TotalAllow_() As String
            Get
                Return ResourceManager.GetString("TotalAllow_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalAllowance() As String
            Get
                Return ResourceManager.GetString("TotalAllowance", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Singular TotalAllowance and plural TotalAllowances are separate keys; choosing between
        ''' them by count is up to the caller, since this getter takes no argument.
        ''' </summary>
        Friend Shared ReadOnly Property TotalAllowances() As String
            Get
                Return ResourceManager.GetString("TotalAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalAmount() As String
            Get
                Return ResourceManager.GetString("TotalAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalBasicPayasperPayrollReport() As String
            Get
                Return ResourceManager.GetString("TotalBasicPayasperPayrollReport", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The key is matched exactly as spelled, TotalBlancae; the resource file must use the
        ''' identical spelling, because a single differing letter leaves the lookup empty and
        ''' returns Nothing.
        ''' </summary>
        Friend Shared ReadOnly Property TotalBlancae() As String
            Get
                Return ResourceManager.GetString("TotalBlancae", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TotalCurrentMonth and TotalLastMonth are independent keys; this property returns a fixed
        ''' caption and computes nothing about months or totals.
        ''' </summary>
        Friend Shared ReadOnly Property TotalCurrentMonth() As String
            Get
                Return ResourceManager.GetString("TotalCurrentMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalDed_() As String
            Get
                Return ResourceManager.GetString("TotalDed_", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TotalDeduction, TotalDeductions and TotalDed_ name three entries; which text appears
        ''' depends solely on which property the caller reads.
        ''' </summary>
        Friend Shared ReadOnly Property TotalDeduction() As String
            Get
                Return ResourceManager.GetString("TotalDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalDeductions() As String
            Get
                Return ResourceManager.GetString("TotalDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalExemptions() As String
            Get
                Return ResourceManager.GetString("TotalExemptions", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Returns caption text only; no hour values are summed, stored or validated by this
        ''' property.
        ''' </summary>
        Friend Shared ReadOnly Property TotalExtraHours() As String
            Get
                Return ResourceManager.GetString("TotalExtraHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalHours() As String
            Get
                Return ResourceManager.GetString("TotalHours", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Any format placeholders in the stored text are left unfilled; given a stored value such
        ''' as Total: {0}, a caller would write String.Format(Lexicon.TotalImportedEmployees, 12) to
        ''' get Total: 12.
        ''' </summary>
        Friend Shared ReadOnly Property TotalImportedEmployees() As String
            Get
                Return ResourceManager.GetString("TotalImportedEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalIncomeTaxForPreviousMonths() As String
            Get
                Return ResourceManager.GetString("TotalIncomeTaxForPreviousMonths", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalInKindAllowances() As String
            Get
                Return ResourceManager.GetString("TotalInKindAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalLastMonth() As String
            Get
                Return ResourceManager.GetString("TotalLastMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalNetPayasperPayrollReport() As String
            Get
                Return ResourceManager.GetString("TotalNetPayasperPayrollReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalNoofEmployees() As String
            Get
                Return ResourceManager.GetString("TotalNoofEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalPay() As String
            Get
                Return ResourceManager.GetString("TotalPay", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TotalRecordLength is a key of its own and does not combine the entries for Total and
        ''' TKRecordLength; the getter performs exactly one lookup.
        ''' </summary>
        Friend Shared ReadOnly Property TotalRecordLength() As String
            Get
                Return ResourceManager.GetString("TotalRecordLength", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalSalary() As String
            Get
                Return ResourceManager.GetString("TotalSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalShareMax() As String
            Get
                Return ResourceManager.GetString("TotalShareMax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalSubtractiveHours() As String
            Get
                Return ResourceManager.GetString("TotalSubtractiveHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalTakenVacations() As String
            Get
                Return ResourceManager.GetString("TotalTakenVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalTax() As String
            Get
                Return ResourceManager.GetString("TotalTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalTicketBalances() As String
            Get
                Return ResourceManager.GetString("TotalTicketBalances", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Training, TrainingNeeds and TrainingTargets are fetched by three separate calls; reading
        ''' all three costs three GetString lookups, because no result is kept between them.
        ''' </summary>
        Friend Shared ReadOnly Property Training() As String
            Get
                Return ResourceManager.GetString("Training", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TrainingNeeds() As String
            Get
                Return ResourceManager.GetString("TrainingNeeds", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TrainingTargets() As String
            Get
                Return ResourceManager.GetString("TrainingTargets", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TransAllowanceMax and TransAllowancePercentMax return strings, not numbers; nothing in
        ''' this class parses, stores or enforces a value behind them.
        ''' </summary>
        Friend Shared ReadOnly Property TransAllowanceMax() As String
            Get
                Return ResourceManager.GetString("TransAllowanceMax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TransAllowancePercentMax() As String
            Get
                Return ResourceManager.GetString("TransAllowancePercentMax", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TransfareAmount and TransferAmount further down are distinct keys differing by one
        ''' letter; each getter reads only the entry whose key matches its own literal letter for
        ''' letter.
        ''' </summary>
        Friend Shared ReadOnly Property TransfareAmount() As String
            Get
                Return ResourceManager.GetString("TransfareAmount", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Transfer sits between the two amount keys: TransfareAmount comes first because transfa
        ''' precedes transfe at the seventh letter, and Transfer precedes TransferAmount because a
        ''' key that is a prefix of a longer one sorts first.
        ''' </summary>
        Friend Shared ReadOnly Property Transfer() As String
            Get
                Return ResourceManager.GetString("Transfer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TransferAmount() As String
            Get
                Return ResourceManager.GetString("TransferAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TransTypeCode() As String
            Get
                Return ResourceManager.GetString("TransTypeCode", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The _EditForm suffix simply forms another key; whether a form shows this text or
        ''' TransTypeCode is decided by the calling code, not here.
        ''' </summary>
        Friend Shared ReadOnly Property TransTypeCode_EditForm() As String
            Get
                Return ResourceManager.GetString("TransTypeCode_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Trcoursdetails() As String
            Get
                Return ResourceManager.GetString("Trcoursdetails", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' There is no setter, so the text can change only by editing the resource entry, never by
        ''' assigning to Lexicon.TrialCopy from code.
        ''' </summary>
        Friend Shared ReadOnly Property TrialCopy() As String
            Get
                Return ResourceManager.GetString("TrialCopy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tribe() As String
            Get
                Return ResourceManager.GetString("Tribe", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TribeCode() As String
            Get
                Return ResourceManager.GetString("TribeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TribeName() As String
            Get
                Return ResourceManager.GetString("TribeName", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Tribes follows TribeName in key order: tribes and tribename agree on five letters, and
        ''' at the sixth n sorts before s.
        ''' </summary>
        Friend Shared ReadOnly Property Tribes() As String
            Get
                Return ResourceManager.GetString("Tribes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Trinstitutedetails() As String
            Get
                Return ResourceManager.GetString("Trinstitutedetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Trsubjectdetails() As String
            Get
                Return ResourceManager.GetString("Trsubjectdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Trsubjects() As String
            Get
                Return ResourceManager.GetString("Trsubjects", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Turn_() As String
            Get
                Return ResourceManager.GetString("Turn_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TurnInDate() As String
            Get
                Return ResourceManager.GetString("TurnInDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Turnover() As String
            Get
                Return ResourceManager.GetString("Turnover", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tutordetails() As String
            Get
                Return ResourceManager.GetString("Tutordetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TwoCells() As String
            Get
                Return ResourceManager.GetString("TwoCells", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The brackets escape Type, a VB keyword, so it can name a member; they are not part of
        ''' the key, which is the plain text Type, and callers may write Lexicon.Type because a
        ''' keyword after a dot needs no brackets.
        ''' </summary>
        Friend Shared ReadOnly Property [Type]() As String
            Get
                Return ResourceManager.GetString("Type", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TypeID and Type are separate keys even though one begins with the other; lookup compares
        ''' whole keys, never prefixes.
        ''' </summary>
        Friend Shared ReadOnly Property TypeID() As String
            Get
                Return ResourceManager.GetString("TypeID", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' UnclaimedWages, UnclaimedWages_ and UnclaimedWages__ differ only by zero, one or two
        ''' trailing underscores; each count names a different entry, so dropping an underscore from
        ''' a literal points that getter at a sibling's text.
        ''' </summary>
        Friend Shared ReadOnly Property UnclaimedWages() As String
            Get
                Return ResourceManager.GetString("UnclaimedWages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnclaimedWages_() As String
            Get
                Return ResourceManager.GetString("UnclaimedWages_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnclaimedWages__() As String
            Get
                Return ResourceManager.GetString("UnclaimedWages__", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnclaimedWagesAccount() As String
            Get
                Return ResourceManager.GetString("UnclaimedWagesAccount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnclaimedWagesAccountNumber() As String
            Get
                Return ResourceManager.GetString("UnclaimedWagesAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Unemployed() As String
            Get
                Return ResourceManager.GetString("Unemployed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Unfreeze() As String
            Get
                Return ResourceManager.GetString("Unfreeze", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Unit() As String
            Get
                Return ResourceManager.GetString("Unit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitCode() As String
            Get
                Return ResourceManager.GetString("UnitCode", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' UnitHead, UnitHeadName, UnitHeadNumber and UnitHeadProperty follow one another because
        ''' each longer key extends UnitHead, and a key that is a prefix of another sorts first.
        ''' </summary>
        Friend Shared ReadOnly Property UnitHead() As String
            Get
                Return ResourceManager.GetString("UnitHead", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitHeadName() As String
            Get
                Return ResourceManager.GetString("UnitHeadName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitHeadNumber() As String
            Get
                Return ResourceManager.GetString("UnitHeadNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitHeadProperty() As String
            Get
                Return ResourceManager.GetString("UnitHeadProperty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitID() As String
            Get
                Return ResourceManager.GetString("UnitID", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' UnitLevel1, UnitLevel2 and UnitLevel3 are fixed keys with no indexed accessor, so code
        ''' that picks a level number at run time must map it to the matching property itself, for
        ''' example level 2 to UnitLevel2.
        ''' </summary>
        Friend Shared ReadOnly Property UnitLevel1() As String
            Get
                Return ResourceManager.GetString("UnitLevel1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitLevel1Code() As String
            Get
                Return ResourceManager.GetString("UnitLevel1Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitLevel2() As String
            Get
                Return ResourceManager.GetString("UnitLevel2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitLevel2Code() As String
            Get
                Return ResourceManager.GetString("UnitLevel2Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitLevel3() As String
            Get
                Return ResourceManager.GetString("UnitLevel3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitLevel3Code() As String
            Get
                Return ResourceManager.GetString("UnitLevel3Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitName() As String
            Get
                Return ResourceManager.GetString("UnitName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitNameAlternate() As String
            Get
                Return ResourceManager.GetString("UnitNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitOccupations() As String
            Get
                Return ResourceManager.GetString("UnitOccupations", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' UnitsCount comes after UnitOccupations: ignoring case, unito and units agree on four
        ''' letters, and at the fifth o sorts before s.
        ''' </summary>
        Friend Shared ReadOnly Property UnitsCount() As String
            Get
                Return ResourceManager.GetString("UnitsCount", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Key length has no effect beyond requiring an exact match; this long key is compared in
        ''' full like any short one.
        ''' </summary>
        Friend Shared ReadOnly Property UnpaidDaysSubtractedFromIndemnitySlices() As String
            Get
                Return ResourceManager.GetString("UnpaidDaysSubtractedFromIndemnitySlices", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnpaidVacation() As String
            Get
                Return ResourceManager.GetString("UnpaidVacation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnpaidVacationDays() As String
            Get
                Return ResourceManager.GetString("UnpaidVacationDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnpaidVacationTypeCode() As String
            Get
                Return ResourceManager.GetString("UnpaidVacationTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnpostedVacationInDailySheet() As String
            Get
                Return ResourceManager.GetString("UnpostedVacationInDailySheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnscheduledAmount() As String
            Get
                Return ResourceManager.GetString("UnscheduledAmount", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' UnTerminate follows UnscheduledAmount because ordering ignores case: uns and unt differ
        ''' at the third letter, and s precedes t regardless of the capital T.
        ''' </summary>
        Friend Shared ReadOnly Property UnTerminate() As String
            Get
                Return ResourceManager.GetString("UnTerminate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UpdateRateMonthly() As String
            Get
                Return ResourceManager.GetString("UpdateRateMonthly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UpTo() As String
            Get
                Return ResourceManager.GetString("UpTo", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' The Use-prefixed keys from here on return strings like every other property; a caller
        ''' that shows one beside a yes/no option still receives text, not a Boolean.
        ''' </summary>
        Friend Shared ReadOnly Property UseAlternateNames() As String
            Get
                Return ResourceManager.GetString("UseAlternateNames", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseBonuSalary() As String
            Get
                Return ResourceManager.GetString("UseBonuSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseCorporateDate() As String
            Get
                Return ResourceManager.GetString("UseCorporateDate", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Used comes before UsedInWFRequests because it is a prefix of that key, and before
        ''' UseEmployeeNumberAsTKNumberByDefault because at the fourth letter d sorts before e.
        ''' </summary>
        Friend Shared ReadOnly Property Used() As String
            Get
                Return ResourceManager.GetString("Used", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UsedInWFRequests() As String
            Get
                Return ResourceManager.GetString("UsedInWFRequests", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseEmployeeNumberAsTKNumberByDefault() As String
            Get
                Return ResourceManager.GetString("UseEmployeeNumberAsTKNumberByDefault", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseHijriDate() As String
            Get
                Return ResourceManager.GetString("UseHijriDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseIncomeTax() As String
            Get
                Return ResourceManager.GetString("UseIncomeTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseIncrementalCalculation() As String
            Get
                Return ResourceManager.GetString("UseIncrementalCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseIndemnity() As String
            Get
                Return ResourceManager.GetString("UseIndemnity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseLastIndemnitySliceVoluntaryTerminationFactor() As String
            Get
                Return ResourceManager.GetString("UseLastIndemnitySliceVoluntaryTerminationFactor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseLeaveKeys() As String
            Get
                Return ResourceManager.GetString("UseLeaveKeys", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseLevelYears() As String
            Get
                Return ResourceManager.GetString("UseLevelYears", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseMultiCurrency() As String
            Get
                Return ResourceManager.GetString("UseMultiCurrency", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UsePartialCasualOffdaysComputation() As String
            Get
                Return ResourceManager.GetString("UsePartialCasualOffdaysComputation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseRetroactiveIncreases() As String
            Get
                Return ResourceManager.GetString("UseRetroactiveIncreases", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' UserName follows UseRetroactiveIncreases since, ignoring case, usere and usern agree on
        ''' four letters and at the fifth e precedes n.
        ''' </summary>
        Friend Shared ReadOnly Property UserName() As String
            Get
                Return ResourceManager.GetString("UserName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UserPassword() As String
            Get
                Return ResourceManager.GetString("UserPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UserProperties() As String
            Get
                Return ResourceManager.GetString("UserProperties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Users() As String
            Get
                Return ResourceManager.GetString("Users", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' UseSegmentedEmployeeNumbering follows Users: users and usese agree on three letters, and
        ''' at the fourth r sorts before s.
        ''' </summary>
        Friend Shared ReadOnly Property UseSegmentedEmployeeNumbering() As String
            Get
                Return ResourceManager.GetString("UseSegmentedEmployeeNumbering", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseServiceCharge() As String
            Get
                Return ResourceManager.GetString("UseServiceCharge", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseSocialSecurity() As String
            Get
                Return ResourceManager.GetString("UseSocialSecurity", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' UseTicketAccruals precedes UseTickets because the first nine letters agree and at the
        ''' tenth a sorts before s.
        ''' </summary>
        Friend Shared ReadOnly Property UseTicketAccruals() As String
            Get
                Return ResourceManager.GetString("UseTicketAccruals", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseTickets() As String
            Get
                Return ResourceManager.GetString("UseTickets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseVacationAdvancePayment() As String
            Get
                Return ResourceManager.GetString("UseVacationAdvancePayment", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Message-style keys are fetched the same way as short labels; any line breaks or
        ''' placeholders inside the stored text come back exactly as stored, and the key must match
        ''' its unusual spelling letter for letter.
        ''' </summary>
        Friend Shared ReadOnly Property VacatationTypesCollectionConfirmationMsg() As String
            Get
                Return ResourceManager.GetString("VacatationTypesCollectionConfirmationMsg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Vacation() As String
            Get
                Return ResourceManager.GetString("Vacation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationAccrual() As String
            Get
                Return ResourceManager.GetString("VacationAccrual", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Although the key ends in TypeID, the property returns whatever text is stored under that
        ''' key, typed as String, with no conversion to a number.
        ''' </summary>
        Friend Shared ReadOnly Property VacationAdvancePaymentLoanTypeID() As String
            Get
                Return ResourceManager.GetString("VacationAdvancePaymentLoanTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationAffectingAllowances() As String
            Get
                Return ResourceManager.GetString("VacationAffectingAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationConsumptionSummary() As String
            Get
                Return ResourceManager.GetString("VacationConsumptionSummary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationCost() As String
            Get
                Return ResourceManager.GetString("VacationCost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationCurrentBalances() As String
            Get
                Return ResourceManager.GetString("VacationCurrentBalances", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' VacationCurrentBalances1 is separate from VacationCurrentBalances; the digit is part of
        ''' the key text, so the two entries are looked up, and can be translated, independently.
        ''' </summary>
        Friend Shared ReadOnly Property VacationCurrentBalances1() As String
            Get
                Return ResourceManager.GetString("VacationCurrentBalances1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationDays() As String
            Get
                Return ResourceManager.GetString("VacationDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationDaysBasedonWorkingDays() As String
            Get
                Return ResourceManager.GetString("VacationDaysBasedonWorkingDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationDescription() As String
            Get
                Return ResourceManager.GetString("VacationDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationDetails() As String
            Get
                Return ResourceManager.GetString("VacationDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationEndDate() As String
            Get
                Return ResourceManager.GetString("VacationEndDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationEntitlements() As String
            Get
                Return ResourceManager.GetString("VacationEntitlements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationEOMBalances() As String
            Get
                Return ResourceManager.GetString("VacationEOMBalances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationRequest() As String
            Get
                Return ResourceManager.GetString("VacationRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Vacations() As String
            Get
                Return ResourceManager.GetString("Vacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationSheet() As String
            Get
                Return ResourceManager.GetString("VacationSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationsOption() As String
            Get
                Return ResourceManager.GetString("VacationsOption", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' VacationsSheet and VacationSheet differ by one s and read separate entries;
        ''' VacationSheet sorts earlier because after vacations the next letters h and o compare h
        ''' first.
        ''' </summary>
        Friend Shared ReadOnly Property VacationsSheet() As String
            Get
                Return ResourceManager.GetString("VacationsSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationsStartDay() As String
            Get
                Return ResourceManager.GetString("VacationsStartDay", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' VacationStartDate follows VacationsStartDay since, ignoring case, vacationss and
        ''' vacationst agree on nine letters and at the tenth s precedes t.
        ''' </summary>
        Friend Shared ReadOnly Property VacationStartDate() As String
            Get
                Return ResourceManager.GetString("VacationStartDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationStatement() As String
            Get
                Return ResourceManager.GetString("VacationStatement", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' VacationStatment and VacationStatement above are two keys differing by one letter; each
        ''' getter reads only its own entry, so editing the text under one spelling leaves the other
        ''' unchanged.
        ''' </summary>
        Friend Shared ReadOnly Property VacationStatment() As String
            Get
                Return ResourceManager.GetString("VacationStatment", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationSymbol() As String
            Get
                Return ResourceManager.GetString("VacationSymbol", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationType() As String
            Get
                Return ResourceManager.GetString("VacationType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationTypeCode() As String
            Get
                Return ResourceManager.GetString("VacationTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationTypeDetails() As String
            Get
                Return ResourceManager.GetString("VacationTypeDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationTypeName() As String
            Get
                Return ResourceManager.GetString("VacationTypeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationTypes() As String
            Get
                Return ResourceManager.GetString("VacationTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationViewOption() As String
            Get
                Return ResourceManager.GetString("VacationViewOption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacTot() As String
            Get
                Return ResourceManager.GetString("VacTot", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Value is an ordinary identifier in VB, so it needs no brackets here, unlike [Type].
        ''' </summary>
        Friend Shared ReadOnly Property Value() As String
            Get
                Return ResourceManager.GetString("Value", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' View and every View-prefixed key below are looked up individually with no shared prefix
        ''' handling, so a new View entry in the resources cannot be read through this class until a
        ''' property with its own literal exists for it.
        ''' </summary>
        Friend Shared ReadOnly Property View() As String
            Get
                Return ResourceManager.GetString("View", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewAdminUnit() As String
            Get
                Return ResourceManager.GetString("ViewAdminUnit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewBank() As String
            Get
                Return ResourceManager.GetString("ViewBank", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewBankBranch() As String
            Get
                Return ResourceManager.GetString("ViewBankBranch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewContractType() As String
            Get
                Return ResourceManager.GetString("ViewContractType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewCustodyItem() As String
            Get
                Return ResourceManager.GetString("ViewCustodyItem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewCustomeDataSource() As String
            Get
                Return ResourceManager.GetString("ViewCustomeDataSource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewDegree() As String
            Get
                Return ResourceManager.GetString("ViewDegree", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewEmployee() As String
            Get
                Return ResourceManager.GetString("ViewEmployee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewEmployeeMovement() As String
            Get
                Return ResourceManager.GetString("ViewEmployeeMovement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewEmployeeTicketView() As String
            Get
                Return ResourceManager.GetString("ViewEmployeeTicketView", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Viewemployeetype keeps lower-case letters after View; it still follows
        ''' ViewEmployeeTicketView because, ignoring case, viewemployeeti sorts before
        ''' viewemployeety.
        ''' </summary>
        Friend Shared ReadOnly Property Viewemployeetype() As String
            Get
                Return ResourceManager.GetString("Viewemployeetype", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' ViewEmployeeVacationEntity then follows Viewemployeetype, as v comes after t straight
        ''' after viewemployee, showing the order is by letters regardless of capitals.
        ''' </summary>
        Friend Shared ReadOnly Property ViewEmployeeVacationEntity() As String
            Get
                Return ResourceManager.GetString("ViewEmployeeVacationEntity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewEmployeeWarnings() As String
            Get
                Return ResourceManager.GetString("ViewEmployeeWarnings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewFund() As String
            Get
                Return ResourceManager.GetString("ViewFund", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewGrade() As String
            Get
                Return ResourceManager.GetString("ViewGrade", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewGradeLevel() As String
            Get
                Return ResourceManager.GetString("ViewGradeLevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewHealthState() As String
            Get
                Return ResourceManager.GetString("ViewHealthState", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewHirePoint() As String
            Get
                Return ResourceManager.GetString("ViewHirePoint", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewHireSource() As String
            Get
                Return ResourceManager.GetString("ViewHireSource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewHistory() As String
            Get
                Return ResourceManager.GetString("ViewHistory", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewIndemnityRule() As String
            Get
                Return ResourceManager.GetString("ViewIndemnityRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewLastDegree() As String
            Get
                Return ResourceManager.GetString("ViewLastDegree", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewLoanType() As String
            Get
                Return ResourceManager.GetString("ViewLoanType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewMIClass() As String
            Get
                Return ResourceManager.GetString("ViewMIClass", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewMovementReason() As String
            Get
                Return ResourceManager.GetString("ViewMovementReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewOccupation() As String
            Get
                Return ResourceManager.GetString("ViewOccupation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewOfficialDocumentType() As String
            Get
                Return ResourceManager.GetString("ViewOfficialDocumentType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewOptions() As String
            Get
                Return ResourceManager.GetString("ViewOptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Viewpermissiongroup() As String
            Get
                Return ResourceManager.GetString("Viewpermissiongroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewProperty() As String
            Get
                Return ResourceManager.GetString("ViewProperty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Viewpropertycurrency() As String
            Get
                Return ResourceManager.GetString("Viewpropertycurrency", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Viewpublicholiday() As String
            Get
                Return ResourceManager.GetString("Viewpublicholiday", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewRecognitionReason() As String
            Get
                Return ResourceManager.GetString("ViewRecognitionReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewReligion() As String
            Get
                Return ResourceManager.GetString("ViewReligion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Viewrole() As String
            Get
                Return ResourceManager.GetString("Viewrole", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewSalaries() As String
            Get
                Return ResourceManager.GetString("ViewSalaries", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewSchoolType() As String
            Get
                Return ResourceManager.GetString("ViewSchoolType", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' ViewSCPointRule follows ViewSchoolType since, ignoring case, viewsch and viewscp agree
        ''' on six letters and at the seventh h precedes p.
        ''' </summary>
        Friend Shared ReadOnly Property ViewSCPointRule() As String
            Get
                Return ResourceManager.GetString("ViewSCPointRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewSponser() As String
            Get
                Return ResourceManager.GetString("ViewSponser", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewSSShareRule() As String
            Get
                Return ResourceManager.GetString("ViewSSShareRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewSSShareType() As String
            Get
                Return ResourceManager.GetString("ViewSSShareType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewStaffHousing() As String
            Get
                Return ResourceManager.GetString("ViewStaffHousing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewTerminationReason() As String
            Get
                Return ResourceManager.GetString("ViewTerminationReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewTKInterface() As String
            Get
                Return ResourceManager.GetString("ViewTKInterface", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewTKRecord() As String
            Get
                Return ResourceManager.GetString("ViewTKRecord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewTKShift() As String
            Get
                Return ResourceManager.GetString("ViewTKShift", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Viewtrsubject() As String
            Get
                Return ResourceManager.GetString("Viewtrsubject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Viewtutor() As String
            Get
                Return ResourceManager.GetString("Viewtutor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewUser() As String
            Get
                Return ResourceManager.GetString("ViewUser", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewVacationType() As String
            Get
                Return ResourceManager.GetString("ViewVacationType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewWarningReason() As String
            Get
                Return ResourceManager.GetString("ViewWarningReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewWarningType() As String
            Get
                Return ResourceManager.GetString("ViewWarningType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ViewWorkPermit() As String
            Get
                Return ResourceManager.GetString("ViewWorkPermit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Vol() As String
            Get
                Return ResourceManager.GetString("Vol", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Voluntary() As String
            Get
                Return ResourceManager.GetString("Voluntary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VoluntaryTerminationFactor() As String
            Get
                Return ResourceManager.GetString("VoluntaryTerminationFactor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VouchDifferenceAccountNumber() As String
            Get
                Return ResourceManager.GetString("VouchDifferenceAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Voucherdetailsdetails() As String
            Get
                Return ResourceManager.GetString("Voucherdetailsdetails", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Voucherdetailss is the last key in this run; like every getter above, it makes one
        ''' GetString call per read and returns Nothing when the key is absent from every culture in
        ''' the fallback chain.
        ''' </summary>
        Friend Shared ReadOnly Property Voucherdetailss() As String
            Get
                Return ResourceManager.GetString("Voucherdetailss", resourceCulture)
            End Get
        End Property

    End Class
End Namespace
