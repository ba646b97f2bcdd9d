Imports Raldano.Daltedex.Resources

Namespace Daltedex.Entities.Extensions.SystemViews
    ''' <summary>
    ''' Reference entry for one country. The four name properties come from shared resources keyed
    ''' by CountryCode, in two cultures chosen by the caller. LocalCurrencyCode is plain data that
    ''' is assigned after construction.
    ''' </summary>
    Public Class Country

#Region "Fields"

        ''' <summary>
        ''' Three-letter code in ISO 3166-1 alpha-3 form. It is also the key for all four resource
        ''' lookups made in the constructor.
        ''' </summary>
        Public Property CountryCode As String
        ''' <summary>
        ''' Filled by the first of the constructor's four lookups, made with ResourceType.Country,
        ''' this entry's CountryCode and DefaultLanguageCultureCode. The value is stored as it comes
        ''' back; nothing in this class trims it, checks it or substitutes a fallback. In GetAll
        ''' only the AND entry replaces it afterwards with a fixed string, so for every other entry
        ''' this is the resource value for the caller's default culture.
        ''' </summary>
        Public Property CountryName As String
        ''' <summary>
        ''' Filled by the second lookup, which matches the one for CountryName except that its
        ''' culture argument is AlternateLanguageCultureCode. When a caller passes the same culture
        ''' code for both parameters, the two lookups receive exactly the same three arguments. Any
        ''' difference between this property and CountryName then comes from GetResourceValue itself
        ''' or, for AND, from the fixed strings set in GetAll.
        ''' </summary>
        Public Property CountryNameAlternate As String
        ''' <summary>
        ''' Filled by the third lookup, made with ResourceType.Nationality and the default culture
        ''' after both country-name lookups have finished. Its key is the same CountryCode string
        ''' used for the country names, so one code addresses two resource kinds. A code used here
        ''' is read under that exact string for both kinds.
        ''' </summary>
        Public Property NationalityName As String
        ''' <summary>
        ''' Filled by the fourth and last lookup, made with the Nationality kind and
        ''' AlternateLanguageCultureCode. If any earlier lookup throws, the constructor ends before
        ''' this one and no Country object reaches the caller. Code outside the constructor
        ''' therefore never receives an instance on which the constructor filled only some of the
        ''' four names.
        ''' </summary>
        Public Property NationalityNameAlternate As String
        ''' <summary>
        ''' Three-letter currency code. It is Nothing after construction unless assigned; every
        ''' entry returned by GetAll has one assigned.
        ''' </summary>
        Public Property LocalCurrencyCode As String

#End Region

        ''' <summary>
        ''' Fills the four names with four lookups: two resource kinds (country and nationality)
        ''' times two cultures (default and alternate). LocalCurrencyCode is not set here and stays
        ''' Nothing until the caller assigns it. CountryCode is stored and used as the lookup key
        ''' exactly as passed, with no trimming, case change or validation.
        ''' </summary>
        Public Sub New(ByVal CountryCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
            ' The parameter has the same name as the property and hides it inside the constructor,
            ' so Me is what sends this value to the property. Without Me the assignment would only
            ' change the parameter, and CountryCode would stay Nothing. Every later use of the
            ' bare name in this constructor, including the four lookup keys, reads the parameter.
            ' Example: New Country("ABW", ...) stores "ABW" and then looks up "ABW" four times.
            Me.CountryCode = CountryCode

            ' The same ResourceType variable serves both pairs of lookups. Its value at each call
            ' decides which kind of name is returned.
            Dim t As ResourceType
            ' The kind starts as Country to match the order of the assignments below: both country
            ' names first, then both nationality names. The variable is local to each constructor
            ' call, so every Country under construction has its own copy, and no object can switch
            ' the kind used for another.
            t = ResourceType.Country

            ' Within each pair the default culture is looked up before the alternate. The pairs
            ' are independent, so swapping these two lines changes nothing as long as both stay
            ' before the kind is switched.
            Me.CountryName = ResourceManager.GetResourceValue(t, CountryCode, DefaultLanguageCultureCode)
            ' For an entry built as New Country("ABW", A, B), this call is
            ' GetResourceValue(ResourceType.Country, "ABW", B). Nothing in the constructor
            ' compares A with B or checks either of them for Nothing. Both are forwarded exactly
            ' as received, so whatever GetResourceValue does with an unusual culture argument
            ' happens here without any handling in this class.
            Me.CountryNameAlternate = ResourceManager.GetResourceValue(t, CountryCode, AlternateLanguageCultureCode)

            ' The kind is switched only after both country-name lookups have run. A lookup moved
            ' across this line would read the other resource kind, giving a nationality where a
            ' country name is expected, or the reverse.
            t = ResourceType.Nationality

            ' With the kind now Nationality, this pair repeats the pattern of the country-name
            ' pair with the same key and cultures. An entry built with culture arguments A and B
            ' therefore makes exactly four lookups, in this order: (Country, code, A), (Country,
            ' code, B), (Nationality, code, A), (Nationality, code, B).
            Me.NationalityName = ResourceManager.GetResourceValue(t, CountryCode, DefaultLanguageCultureCode)
            ' The constructor returns after this call, and LocalCurrencyCode has not been touched.
            ' None of the four assignments reads a property written by another, so the four names
            ' do not depend on one another or on the currency the caller sets next.
            Me.NationalityNameAlternate = ResourceManager.GetResourceValue(t, CountryCode, AlternateLanguageCultureCode)

        End Sub

        ''' <summary>
        ''' Builds a new list and new Country objects on every call. A caller can add, remove or
        ''' edit entries without affecting any other caller, but every call repeats all the resource
        ''' lookups: 248 entries times 4 lookups each is 992 calls to GetResourceValue per call.
        ''' Entries are added in ascending order of country code, and that is the order of the
        ''' returned list, since nothing sorts it afterwards. Nothing checks the codes for
        ''' duplicates, so a repeated code would appear twice.
        ''' </summary>
        Public Overloads Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of Country)
            ' Only this local variable refers to the list until it is returned. There is no Try
            ' block, so if any Country constructor below throws, GetAll ends at that entry without
            ' returning, and the partly filled list becomes unreachable. A caller gets either all
            ' 248 entries or an exception, never a shorter list.
            Dim c As List(Of Country)
            ' No initial capacity is passed, so the list starts empty, and List(Of T) enlarges its
            ' internal array by doubling as entries arrive. Filling it with 248 entries moves
            ' through capacities 4, 8, 16, 32, 64, 128 and 256, which leaves 8 unused slots when
            ' the method returns.
            c = New List(Of Country)

            ' x is reassigned to a new Country before each entry is configured. The list holds a
            ' reference to the same object that x points to, so setting properties on x without
            ' creating a new instance would change the entry that was added last.
            Dim x As Country

            ' Both culture codes are passed unchanged to every entry, so all entries in one
            ' returned list are resolved against the same pair of cultures.
            x = New Country("ABW", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ' Each entry sets its currency code explicitly after construction, and there is no
            ' shared default. 10 of the 248 entries use a code other than USD. A change meant for
            ' all entries has to be made on each assignment.
            x.LocalCurrencyCode = "USD"
            ' The entry is added only after its currency is set, so the list never holds an entry
            ' from this method with LocalCurrencyCode still Nothing.
            c.Add(x)

            ' AFG is index 1 of the returned list. Every entry follows the same three steps:
            ' construct with its code and the two cultures, set LocalCurrencyCode, then Add. A new
            ' entry needs all three steps, placed where its code falls alphabetically, because
            ' list order is just the order in which these blocks run. A code that sorts between
            ' AFG and AGO belongs directly after this block.
            x = New Country("AFG", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ' Currency codes are plain string literals. The compiler does not check that USD or
            ' any other code is a real currency, so a mistyped code becomes part of the returned
            ' data and shows up only where callers read it.
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("AGO", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("AIA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ALA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ALB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' AND is index 6. Its constructor still makes the usual four resource lookups with the
            ' caller's cultures. Their results are overwritten just below, but if any of them
            ' throws, GetAll still ends here, before the fixed names are assigned.
            x = New Country("AND", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            ' These four assignments replace the values the constructor has just looked up. This
            ' entry's names are therefore these fixed strings whatever culture codes the caller
            ' passes, and a resource change for this code does not affect it.
            x.CountryName = "Andorra"
            x.CountryNameAlternate = "أندورا"
            x.NationalityName = "Andorran"
            x.NationalityNameAlternate = "أندورا"
            ' Currency is set last in this block, after the name overrides. None of these five
            ' assignments reads another property, so their order among themselves does not change
            ' the result.
            x.LocalCurrencyCode = "USD"
            ' The list stores a reference, so a property set on x after this Add would still reach
            ' the stored entry. That holds only until the next New reassigns x. After that, this
            ' entry can be reached only through c.
            c.Add(x)

            ' ARE, at index 7, is the first entry with a currency other than USD. All ten such
            ' entries, in list order, are ARE (7), EGY (66), IRQ (108), JOR (113), KWT (122), LBN
            ' (124), OMN (170), SAU (190), SYR (213) and YEM (244); the other 238 use USD. Nothing
            ' maps a code to its currency by rule, so each entry's currency can only be read from
            ' its own assignment.
            x = New Country("ARE", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "AED"
            c.Add(x)

            x = New Country("ARG", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ARM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ASM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ATA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ATF", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ATG", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("AUS", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("AUT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("AZE", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BDI", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BEL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BEN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' BES follows BEN because N sorts before S in the third letter. Every code here is
            ' three upper-case ASCII letters, so the order of these blocks matches an ordinal
            ' sort. Sorting the returned list by CountryCode with an ordinal comparer would leave
            ' it unchanged.
            x = New Country("BES", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BFA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BGD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BGR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BHR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BHS", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BIH", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BLM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BLR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BLZ", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BMU", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BOL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BRA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BRB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BRN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BTN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BVT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("BWA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CAF", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CAN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' CCK follows CAN because order is decided letter by letter from the left. Both start
            ' with C, and A sorts before C in the second letter, so every code beginning CA comes
            ' before any code beginning CC, whatever the third letter.
            x = New Country("CCK", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CHE", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CHL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CHN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CIV", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CMR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("COD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("COG", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("COK", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("COL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("COM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CPV", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CRI", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CUB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CUW", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CXR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CYM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CYP", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("CZE", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("DEU", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("DJI", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("DMA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("DNK", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("DOM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("DZA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ECU", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' EGY, at index 66, is the second non-USD entry. The 66 entries before it hold 65 with
            ' USD, ABW through ECU except ARE. Currency codes are stored exactly as written in
            ' upper case, so with String.Equals and its default ordinal comparison a lower-case
            ' "egp" would not match this value.
            x = New Country("EGY", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "EGP"
            c.Add(x)

            x = New Country("ERI", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ESH", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ESP", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("EST", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ETH", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("FIN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("FJI", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("FLK", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("FRA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("FRO", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("FSM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GAB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GBR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GEO", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GGY", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GHA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GIB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GIN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GLP", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GMB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GNB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GNQ", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GRC", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GRD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GRL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GTM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GUF", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GUM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("GUY", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("HKG", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("HMD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("HND", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("HRV", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("HTI", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("HUN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("IDN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("IMN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("IND", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("IOT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("IRL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("IRN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' IRQ is at index 108. The 41 entries between EGY and IRQ, indexes 67 to 107, all use
            ' USD. Changing any currency literal affects only lists built after the change. Lists
            ' already returned keep the objects they were given, with the old value.
            x = New Country("IRQ", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "IQD"
            c.Add(x)

            x = New Country("ISL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ITA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("JAM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("JEY", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' JOR is at index 113, five places after IRQ at 108. The four entries between them,
            ' ISL, ITA, JAM and JEY at indexes 109 to 112, use USD. Like every entry except AND,
            ' JOR takes its names only from the constructor's lookups.
            x = New Country("JOR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "JOD"
            c.Add(x)

            x = New Country("JPN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("KAZ", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("KEN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("KGZ", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("KHM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("KIR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("KNA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("KOR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' KWT (122) and LBN (124) are the two non-USD entries closest together, with only LAO
            ' at index 123 between them. JOR to KWT spans nine places, and the eight entries in
            ' between, indexes 114 to 121, use USD.
            x = New Country("KWT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "KWD"
            c.Add(x)

            x = New Country("LAO", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("LBN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "LBP"
            c.Add(x)

            x = New Country("LBR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("LBY", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("LCA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("LIE", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("LKA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("LSO", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("LTU", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("LUX", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("LVA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MAC", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MAF", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MAR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MCO", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MDA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MDG", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MDV", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MEX", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MHL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MKD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MLI", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MLT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MMR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MNE", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MNG", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MNP", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MOZ", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MRT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MSR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MTQ", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MUS", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MWI", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MYS", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("MYT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NAM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NCL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NER", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NFK", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NGA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NIC", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NIU", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NLD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NOR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NPL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NRU", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("NZL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' OMN is at index 170. The 45 entries between LBN and OMN, indexes 125 to 169, all use
            ' USD. Only the run from index 8 to 65, 58 entries long, is longer.
            x = New Country("OMN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "OMR"
            c.Add(x)

            x = New Country("PAK", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PAN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PCN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PER", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PHL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PLW", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PNG", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("POL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PRI", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PRK", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PRT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PRY", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PSE", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("PYF", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("QAT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("REU", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ROU", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("RUS", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("RWA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' SAU is at index 190. The 19 entries between OMN and SAU, indexes 171 to 189, use
            ' USD. Like every entry, this one gets its names from resources under its own code, so
            ' its currency and its names are set independently.
            x = New Country("SAU", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "SAR"
            c.Add(x)

            x = New Country("SDN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SEN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SGP", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SGS", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SHN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SJM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SLB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SLE", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SLV", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SMR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SOM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SPM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SRB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SSD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("STP", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SUR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SVK", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SVN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SWE", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SWZ", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SXM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("SYC", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' SYR is at index 213. The 22 entries between SAU and SYR, indexes 191 to 212, use
            ' USD. SWZ, SXM, SYC and SYR just above are ordered by their second letter, W, X, then
            ' Y, with SYC before SYR by the third.
            x = New Country("SYR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "SYP"
            c.Add(x)

            x = New Country("TCA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TCD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TGO", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("THA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TJK", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TKL", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TKM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TLS", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TON", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TTO", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TUN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TUR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TUV", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TWN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("TZA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("UGA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("UKR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("UMI", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("URY", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' USA is at index 233, after UMI and URY because M sorts before R and R before S in
            ' the second letter. No entry reads from another, so reordering blocks would change
            ' list positions and nothing else.
            x = New Country("USA", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("UZB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("VAT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("VCT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("VEN", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("VGB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("VIR", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("VNM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("VUT", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("WLF", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("WSM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' YEM, at index 244, is the last non-USD entry. The 30 entries before it, indexes 214
            ' to 243, and the three after it, ZAF, ZMB and ZWE, all use USD.
            x = New Country("YEM", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "YER"
            c.Add(x)

            x = New Country("ZAF", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            x = New Country("ZMB", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            c.Add(x)

            ' ZWE is the last entry, at index 247, so Count is 248 when the method returns. No
            ' index or dictionary is built here. A caller that scans the list from the start
            ' compares 248 codes before finding ZWE, and the same 248 before concluding that a
            ' code is absent.
            x = New Country("ZWE", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            x.LocalCurrencyCode = "USD"
            ' The Country class does not override Equals, so entries compare by reference. ABW
            ' from one call and ABW from another are different objects, and Equals returns False
            ' for them even when their properties hold equal strings.
            c.Add(x)

            ' The caller owns the returned list and every Country in it. Edits made to them are
            ' not seen by later calls, which rebuild everything from resources.
            Return c
        End Function

    End Class
End Namespace
