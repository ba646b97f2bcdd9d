' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Helper.OtherOptionsAndFilterSources.vb (the sibling line's report helpers), in the Bayan types.
Imports System.Data.Entity
Imports System.Reflection
Imports System.Reflection.Emit

Namespace Bayan.Business.Reports
Partial Public Module Helper

    ''' <summary>
    ''' Adds the other options to filter criteira obj.
    ''' </summary>
    ''' <typeparam name="EnumType">The type of the enum type.</typeparam>
    ''' <param name="FilterCriteiraObj">The filter criteira object.</param>
    ''' <param name="OtherOptionEnumType">Type of the other option enum.</param>
    Sub AddOtherOptionsToFilterCriteiraObj(Of EnumType)(ByRef FilterCriteiraObj As FilterCriteira, OtherOptionEnumType As OtherOptionsEnum)
        ' The lexicon text of the enum type's name serves as the Description that identifies this
        ' enum's entry in OtherOptionsSelectionList; both the look-up and the entry created below
        ' use it, so two enums whose names give the same lexicon text share one entry.
        Dim EnumTypeLexicon As String = Lexicon.GetLexicon(GetType(EnumType).Name)
        ' Exists matches an entry of any FilterSelection subtype by Description, while the loop
        ' below looks only at entries holding KeyValuePair data sources. An entry with this
        ' description but of another subtype therefore leaves SearchEnumType False, and a new
        ' entry is added.
        Dim IsEmunTypeOptionChoices As Boolean = FilterCriteiraObj.OtherOptionsSelectionList.Exists(Function(xRecord) xRecord.Description = EnumTypeLexicon)
        If IsEmunTypeOptionChoices = True Then
            Dim SearchEnumType As Boolean = False
            For Each RowItem In FilterCriteiraObj.OtherOptionsSelectionList.Where(Function(xRecord) TypeOf xRecord Is DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String)))
                Dim CurrentItem = DirectCast(RowItem, DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String)))
                If CurrentItem.Description = EnumTypeLexicon Then
                    SearchEnumType = True
                    Exit For
                End If
            Next
            If SearchEnumType = False Then
                ' One pair is built per enum member. The key is the member's integer value,
                ' converted implicitly from RowItem, and the text comes from the lexicon. For
                ' example, a member with value 3 gets key 3 and the text stored under resource key
                ' "I03".
                Dim ArrEnum As Array = [Enum].GetValues(GetType(EnumType))
                Dim ListEnum As New List(Of KeyValuePair(Of Integer, String))()
                For Each RowItem In ArrEnum
                    ListEnum.Add(New KeyValuePair(Of Integer, String)(RowItem, Lexicon.GetResourceText(Of EnumType)(RowItem)))
                Next
                ' The new entry takes OtherOptionEnumType as its identifier, has no chosen value
                ' yet, and uses the full member list as its data source. "Value" and "Key" name
                ' the KeyValuePair properties, and Integer is the key's type. If an entry for this
                ' enum already exists, nothing is added, so repeated calls do not duplicate it.
                FilterCriteiraObj.OtherOptionsSelectionList.Add(New DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String))(OtherOptionEnumType, Nothing, ListEnum, "Value", "Key", GetType(Integer), EnumTypeLexicon))
            End If

        Else
            ' No entry with this description exists yet, so the full member list is built in the
            ' same way as above and registered as a new entry.
            Dim ArrEnum As Array = [Enum].GetValues(GetType(EnumType))
            Dim ListEnum As New List(Of KeyValuePair(Of Integer, String))()
            For Each RowItem In ArrEnum
                ListEnum.Add(New KeyValuePair(Of Integer, String)(RowItem, Lexicon.GetResourceText(Of EnumType)(RowItem)))
            Next

            FilterCriteiraObj.OtherOptionsSelectionList.Add(New DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String))(OtherOptionEnumType, Nothing, ListEnum, "Value", "Key", GetType(Integer), EnumTypeLexicon))
        End If
    End Sub
    ''' <summary>
    ''' Adds the other options to filter criteira obj.
    ''' </summary>
    ''' <typeparam name="EnumType">The type of the enum type.</typeparam>
    ''' <param name="FilterCriteiraObj">The filter criteira object.</param>
    ''' <param name="OtherOptionEnumType">Type of the other option enum.</param>
    ''' <param name="EnumItemValue">The enum item value.</param>
    Sub AddOtherOptionsToFilterCriteiraObj(Of EnumType)(ByRef FilterCriteiraObj As FilterCriteira, OtherOptionEnumType As OtherOptionsEnum, EnumItemValue As Object)
        ' Unlike the overload above, this adds only the single member EnumItemValue, so an entry's
        ' data source can grow one member per call.
        Dim EnumTypeLexicon As String = Lexicon.GetLexicon(GetType(EnumType).Name)
        Dim IsEmunTypeOptionChoices As Boolean = FilterCriteiraObj.OtherOptionsSelectionList.Exists(Function(xRecord) xRecord.Description = EnumTypeLexicon)
        If IsEmunTypeOptionChoices = True Then
            Dim SearchEnumType As Boolean = False
            For Each RowItem In FilterCriteiraObj.OtherOptionsSelectionList.Where(Function(xRecord) TypeOf xRecord Is DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String)))
                Dim CurrentItem = DirectCast(RowItem, DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String)))
                ' A match is found by the lexicon description, the same key the first overload
                ' uses when it creates entries.
                If CurrentItem.Description = EnumTypeLexicon Then
                    SearchEnumType = True
                End If
                If SearchEnumType = True Then
                    ' EnumItemValue becomes the Integer key through implicit conversion, and its
                    ' text comes from the lexicon.
                    Dim CurrentKeyValuePair As New KeyValuePair(Of Integer, String)(EnumItemValue, Lexicon.GetResourceText(Of EnumType)(EnumItemValue))
                    ' KeyValuePair equality compares both key and text. Calling twice with the
                    ' same value therefore leaves one pair in the list, not two.
                    If CurrentItem.DataSource.Contains(CurrentKeyValuePair) = False Then
                        CurrentItem.DataSource.Add(CurrentKeyValuePair)
                    End If

                End If
            Next
            ' No KeyValuePair entry carries this description, so a new entry is started whose data
            ' source holds only this one pair. Later calls add to it through the loop above.
            If SearchEnumType = False Then
                Dim CurrentKeyValuePair As New KeyValuePair(Of Integer, String)(EnumItemValue, Lexicon.GetResourceText(Of EnumType)(EnumItemValue))
                Dim NewList As New List(Of KeyValuePair(Of Integer, String))
                NewList.Add(CurrentKeyValuePair)

                FilterCriteiraObj.OtherOptionsSelectionList.Add(New DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String))(OtherOptionEnumType, Nothing, NewList, "Value", "Key", GetType(Integer), EnumTypeLexicon))
            End If

        Else
            ' The list has no entry with this description at all, so an entry is created the same
            ' way, seeded with the single pair.
            Dim CurrentKeyValuePair As New KeyValuePair(Of Integer, String)(EnumItemValue, Lexicon.GetResourceText(Of EnumType)(EnumItemValue))
            Dim NewList As New List(Of KeyValuePair(Of Integer, String))
            NewList.Add(CurrentKeyValuePair)

            FilterCriteiraObj.OtherOptionsSelectionList.Add(New DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String))(OtherOptionEnumType, Nothing, NewList, "Value", "Key", GetType(Integer), EnumTypeLexicon))
        End If

    End Sub
    ''' <summary>
    ''' Gets the single value from other options.
    ''' </summary>
    ''' <param name="FilterCriteiraObj">The filter criteira object.</param>
    ''' <param name="Description">The description.</param>
    Function GetSingleValueFromOtherOptions(ByRef FilterCriteiraObj As FilterCriteira, ByRef Description As String) As Object
        ' An empty or Nothing description is rejected before any search.
        If String.IsNullOrEmpty(Description) Then
            Throw New Exception("Description is not filled")
        End If

        ' Only entries that have a chosen Value are kept. An entry registered by the Add methods
        ' above, whose value starts as Nothing, counts as not registered until a value is set.
        Dim OtherOptionsObj As List(Of FilterSelection(Of OtherOptionsEnum)) = FilterCriteiraObj.OtherOptionsSelectionList.Where(Function(xRecord) xRecord Is Nothing = False And xRecord.Value Is Nothing = False).ToList()
        If OtherOptionsObj.Count = 0 Then
            Throw New Exception("Not Registed option")
        End If

        ' The first entry whose Description equals the argument supplies the result, returned as
        ' its raw Value object. If no entry matches, the same exception as the empty case is
        ' thrown.
        For Each RowItem In OtherOptionsObj
            Dim CurrentItem = RowItem
            If CurrentItem.Description = Description Then
                Return CurrentItem.Value
            End If
        Next

        Throw New Exception("Not Registed option")

    End Function
    ''' <summary>
    ''' Gets the selected other option value.
    ''' </summary>
    ''' <typeparam name="EnumType">The type of the enum type.</typeparam>
    ''' <param name="FilterCriteiraObj">The filter criteira object.</param>
    ''' <exception cref="System.Exception">
    ''' Description is not filled
    ''' or
    ''' Not Registed option
    ''' or
    ''' Not Registed option
    ''' </exception>
    Function GetSelectedOtherOptionValue(Of EnumType)(ByRef FilterCriteiraObj As FilterCriteira) As List(Of EnumType)
        ' The enum type's lexicon text is the Description searched for. If the resources have no
        ' text for the type name, the call stops here.
        Dim EnumTypeLexicon As String = Lexicon.GetLexicon(GetType(EnumType).Name)
        If String.IsNullOrEmpty(EnumTypeLexicon) Then
            Throw New Exception("Description is not filled")
        End If

        ' As in GetSingleValueFromOtherOptions, entries without a chosen Value are dropped first.
        Dim OtherOptionsObj As List(Of FilterSelection(Of OtherOptionsEnum)) = FilterCriteiraObj.OtherOptionsSelectionList.Where(Function(xRecord) xRecord Is Nothing = False And xRecord.Value Is Nothing = False).ToList()
        If OtherOptionsObj.Count = 0 Then
            Throw New Exception("Not Registed option")
        End If
        Dim ArrEnum As Array = [Enum].GetValues(GetType(EnumType))
        Dim ListEnum As New List(Of EnumType)()
        ' IsFound starts True and is cleared when a matching entry is processed. A True value
        ' after the loop therefore means no entry carried this enum's description.
        Dim IsFound As Boolean = True
        ' OfType keeps only the KeyValuePair data-source entries, so the DirectCast below does not
        ' fail.
        For Each RowItem In OtherOptionsObj.OfType(Of DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String)))()
            Dim CurrentItem = DirectCast(RowItem, DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String)))
            If CurrentItem.Description = EnumTypeLexicon Then
                ' A value whose runtime type is generic, such as a List of keys, is treated as a
                ' multi-selection, and each element is mapped separately. Any other value is
                ' treated as one selection.
                If CheckObjectIfList(CurrentItem.Value) Then
                    For Each CurrentObj In CurrentItem.Value
                        ' The chosen entry is the one whose key (the list's ValueField, as
                        ' SetDefaultOptionsValue sets it) or text is the chosen value. If nothing
                        ' matches, the default pair's Key of 0 is used.
                        Dim CurrentValue = CurrentItem.DataSource.Where(Function(xRecord) CStr(xRecord.Key) = CStr(CurrentObj) OrElse xRecord.Value = CStr(CurrentObj)).SingleOrDefault()
                        ' Enum.Parse receives the Integer key converted to text and accepts it as
                        ' a numeric string. For example, key 2 becomes "2" and yields the member
                        ' whose value is 2. SingleOrDefault throws if more than one pair matches
                        ' the chosen value.
                        ListEnum.Add(CType([Enum].Parse(GetType(EnumType), CurrentValue.Key), EnumType))
                    Next
                Else
                    ' For a single selection, the chosen value is matched against both the pair's
                    ' key and its text, in the same way as the list case.
                    Dim CurrentValue = CurrentItem.DataSource.Where(Function(xRecord) CStr(xRecord.Key) = CStr(CurrentItem.Value) OrElse xRecord.Value = CStr(CurrentItem.Value)).SingleOrDefault()
                    ListEnum.Add(CType([Enum].Parse(GetType(EnumType), CurrentValue.Key), EnumType))
                End If

                IsFound = False
            End If
        Next


        If IsFound Then
            Throw New Exception("Not Registed option")
        End If

        Return ListEnum

    End Function

    ''' <summary>
    ''' The result always starts with the empty record, a default FilterSource when none is passed,
    ''' followed by one FilterSource per item of DS in order. For example, three pairs in DS give
    ''' four entries. Key and Value are read through late binding, so each item needs members with
    ''' those names.
    ''' </summary>
    Public Function GetFilterSourceViewWithEmptyRecord(Of K, V)(ByRef DS As Object, Optional EmptyRecoed As FilterSource(Of K, V) = Nothing) As List(Of FilterSource(Of K, V))
        Dim FilterSourceList As New List(Of FilterSource(Of K, V))()
        If EmptyRecoed Is Nothing Then
            EmptyRecoed = New FilterSource(Of K, V)()
        End If
        FilterSourceList.Add(EmptyRecoed)
        For Each RowItem In DS
            FilterSourceList.Add(New FilterSource(Of K, V)() With {.Key = RowItem.Key, .Value = RowItem.Value})
        Next
        Return FilterSourceList
    End Function
    ''' <summary>
    ''' To represent data source as key and value as specific data source object
    ''' data source object must has Key and Value
    ''' </summary>
    Public Function GetFilterSourceView(Of K, V)(ByRef DS As Object) As List(Of FilterSource(Of K, V))
        Dim FilterSourceList As New List(Of FilterSource(Of K, V))()
        ' Order is kept, and the items are read through late binding. An item without Key or Value
        ' members fails at run time, not at compile time.
        For Each RowItem In DS
            FilterSourceList.Add(New FilterSource(Of K, V)() With {.Key = RowItem.Key, .Value = RowItem.Value})
        Next
        Return FilterSourceList
    End Function
    ''' <summary>
    ''' To retrive unreapted data set and still get the deffirent field in datasource
    ''' data source object
    ''' </summary>
    Public Function GetDistinctField(Of Result)(ByRef DS As Object, FieldName As String) As List(Of Result)
        ' The named property is read by reflection on each item's own runtime type. The list keeps
        ' the first occurrence of each value in source order: values A, B, A give A, B. If the
        ' property is missing, GetProperty returns Nothing and the GetValue call fails.
        Dim FilterSourceList As New List(Of Result)()
        For Each RowItem In DS
            Dim CurrentValue As Object = RowItem.GetType().GetProperty(FieldName).GetValue(RowItem)
            ' Each value is compared with the late-bound = against every value already kept, so
            ' the work grows with the square of the item count.
            If FilterSourceList.Any(Function(xRecord) xRecord = CurrentValue) = False Then
                FilterSourceList.Add(CurrentValue)
            End If
        Next

        Return FilterSourceList
    End Function

    Public Function ListClone(Of T)(ByRef OrginalList As List(Of T), ByRef PropertyModificationDic As Dictionary(Of String, Object)) As List(Of T)
        ' An empty list gives an empty clone list. Only the first item's type is checked for ICloneable.
        If OrginalList.Count = 0 Then Return New List(Of T)()
        Dim CheckInterface As T = OrginalList.First
        If CheckInterface.GetType().GetInterfaces().Contains(GetType(ICloneable)) = False Then
            Throw New Exception("This Class dosen't implements ICloneable interface")
        End If

        Dim CloneList As New List(Of T)()
        ' Each item is copied by calling its public Clone method through reflection. Then every
        ' dictionary entry sets the property named by its key on the copy, so {"Status": 1} gives
        ' every copy Status 1. How deep the copy goes depends on each class's Clone.
        For Each RowItem As T In OrginalList
            Dim NewObjct = RowItem.GetType().GetMethod("Clone").Invoke(RowItem, Nothing)
            For Each CurrentData In PropertyModificationDic
                NewObjct.GetType().GetProperty(CurrentData.Key).SetValue(NewObjct, CurrentData.Value)
            Next
            CloneList.Add(NewObjct)
        Next
        Return CloneList

    End Function

    ''' <summary>
    ''' Each call defines a new run-only dynamic assembly holding one public type. That type has a
    ''' default constructor and, for each dictionary entry, a private field "_" plus the name, with
    ''' a getter and setter around it.
    ''' </summary>
    Public Function CreateClass(className As String, properties As Dictionary(Of String, Type)) As Type

        Dim domain = AppDomain.CurrentDomain
        ' Every call uses the same assembly and module names but creates a new assembly. Types
        ' built by separate calls are therefore distinct, even with equal names and properties.
        Dim name = New AssemblyName("MyAssembly")
        Dim builder As AssemblyBuilder = domain.DefineDynamicAssembly(name, AssemblyBuilderAccess.Run)
        Dim module1 As ModuleBuilder = builder.DefineDynamicModule("MyModule")

        Dim type1 As TypeBuilder = module1.DefineType(className, TypeAttributes.[Public])

        type1.DefineDefaultConstructor(MethodAttributes.[Public])
        Dim myProperty As PropertyBuilder
        Dim myField As FieldBuilder
        Dim myMethod As MethodBuilder
        Dim mySetMethod As MethodBuilder
        Dim myMSILGen As ILGenerator

        For Each prop In properties
            myProperty = type1.DefineProperty(prop.Key, PropertyAttributes.HasDefault, prop.Value, Nothing)
            myField = type1.DefineField("_" + prop.Key, prop.Value, FieldAttributes.[Private])
            myMethod = type1.DefineMethod("get_" + prop.Key, MethodAttributes.Family Or MethodAttributes.SpecialName Or MethodAttributes.HideBySig Or MethodAttributes.FamANDAssem, prop.Value, Type.EmptyTypes)
            myMSILGen = myMethod.GetILGenerator()
            ' The getter loads the instance (argument 0), reads the backing field from it and
            ' returns the field's value.
            myMSILGen.Emit(OpCodes.Ldarg_0)
            myMSILGen.Emit(OpCodes.Ldfld, myField)
            myMSILGen.Emit(OpCodes.Ret)
            mySetMethod = type1.DefineMethod("set_" + prop.Key, MethodAttributes.Public Or MethodAttributes.SpecialName Or MethodAttributes.[Virtual] Or MethodAttributes.HideBySig, Nothing,
            New Type(0) {prop.Value})
            myMSILGen = mySetMethod.GetILGenerator()
            ' The setter loads the instance and the new value (argument 1) and stores the value
            ' into the backing field.
            myMSILGen.Emit(OpCodes.Ldarg_0)
            myMSILGen.Emit(OpCodes.Ldarg_1)
            myMSILGen.Emit(OpCodes.Stfld, myField)
            myMSILGen.Emit(OpCodes.Ret)
            ' Binding the two methods to the property lets reflection and data binding see them as
            ' that property's accessors.
            myProperty.SetGetMethod(myMethod)
            myProperty.SetSetMethod(mySetMethod)
        Next


        ' CreateType completes the type, so every member must be defined before this call. The
        ' returned Type can then be instantiated through its public default constructor.
        Return type1.CreateType()

    End Function

    ''' <summary>
    ''' Returns True for any object whose runtime type is generic, such as a List(Of T), Dictionary
    ''' or KeyValuePair. Returns False for Nothing, arrays and plain values.
    ''' </summary>
    Public Function CheckObjectIfList(ByRef Obj As Object) As Boolean
        If Obj Is Nothing Then
            Return False
        End If
        If Obj.GetType().IsGenericType Then
            Return True
        End If

        Return False
    End Function
End Module
End Namespace
