' Gathers the values a report master page shows, and lets report filters register and read extra
' option lists identified by a description text. GetMasterPageVariables reads the user, property
' and cluster rows for the given codes and fills a MasterPageVariablesView, choosing alternate
' names when asked. AddOtherOptionsToFilterCriteiraObj stores a key/value list under a description
' in the filter's OtherOptionsSelectionList. GetSelectedOtherOptionValue later finds that entry
' and maps its selected values back to keys, so both calls must use the same description and the
' same K and V types.
Imports System.Reflection
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.TR
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core
Imports System.IO

Namespace Daltedex.Business.Reports
Partial Public Module Helper


    Public Function GetMasterPageVariables(ByRef DataContext As DaltedexEntities, ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, ByVal DisplayAlternateNames As Boolean) As MasterPageVariablesView

        Dim MasterPageVariablesViewObj As New MasterPageVariablesView
        With MasterPageVariablesViewObj


            ' SingleOrDefault yields Nothing when no user matches and throws when more than one
            ' row matches the cluster and user ID.
            Dim tmpUser = (From U In New UserPrst(DataContext).GetAll() Where U.ClusterCode = ClusterCode And U.UserID = UserID Select New With {
                             .EmloyeeNumber = U.EmployeeNumber,
                        .EmployeeShortName = If(DisplayAlternateNames, U.Employee.EmployeeShortNameAlternate, U.Employee.EmployeeShortName)
                                }).SingleOrDefault

            If Not tmpUser Is Nothing Then
                ' The two parts are joined with a pipe, e.g. employee 1042 named "J. Smith" gives
                ' "1042|J. Smith".
                .UserNameVariable = tmpUser.EmloyeeNumber & "|" & tmpUser.EmployeeShortName
            End If

            Dim tmpPro = (From P In New PropertyPrst(DataContext).GetAll() Where P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode Select New With {
                             .PropertyName = If(DisplayAlternateNames, P.PropertyNameAlternate, P.PropertyName),
                             .PropertyLogo = P.PropertyLogo
                            }).SingleOrDefault

            If Not tmpPro Is Nothing Then
                If Not tmpPro.PropertyLogo Is Nothing Then
                    ' The logo bytes are decoded into an image; the MemoryStream stays open, which
                    ' GDI+ needs for as long as the image is in use.
                    .ReportLogoVariable = System.Drawing.Image.FromStream(New MemoryStream(tmpPro.PropertyLogo))
                End If

                .PropertyNameVariable = tmpPro.PropertyName
            End If

            .CompanyNameVariable = (From C In New ClusterPrst(DataContext).GetAll()
                           Where C.ClusterCode = ClusterCode
                           Select New With {.CompanyName = If(DisplayAlternateNames, C.Company.CompanyNameAlternate, C.Company.CompanyName)}).Select(Function(x) x.CompanyName).SingleOrDefault

            ' When no cluster matches, the company name is Nothing, and VB string concatenation
            ' then leaves only the lexicon text.
            .CompanyNameVariable = Lexicon.GetLexicon("LicensedTo_") & .CompanyNameVariable

        End With
        Return MasterPageVariablesViewObj
    End Function

    Public Sub AddOtherOptionsToFilterCriteiraObj(Of K, V)(ByRef FilterCriteiraObj As FilterCriteira, ByRef DS As List(Of FilterSource(Of K, V)), ByVal OtherOptionEnumType As OtherOptionsEnum, ByVal Description As String)
        ' The check matches on description alone, so one description can hold only one option
        ' list.
        Dim OtherOptionFound As Boolean = FilterCriteiraObj.OtherOptionsSelectionList.Exists(Function(A) A.Description = Description)
        Dim Found As Boolean


        ' When an entry with this description is already present, it is kept and no second copy is
        ' added.
        If OtherOptionFound = True Then
            Found = False
            For Each FS As FilterSelection(Of OtherOptionsEnum) In (From D In FilterCriteiraObj.OtherOptionsSelectionList Where D.Description = Description)
                ' The cast throws InvalidCastException if the existing entry was registered with
                ' different K or V types.
                With CType(FS, DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of K, V)))

                    If .Description = Description Then
                        Found = True
                        Exit For
                    Else
                        Continue For
                    End If

                End With
            Next

            If Found = False Then

                Dim lst As New List(Of KeyValuePair(Of K, V))
                For Each fs In DS
                    lst.Add(New KeyValuePair(Of K, V)(fs.Key, fs.Value))
                Next

                FilterCriteiraObj.OtherOptionsSelectionList.Add(New DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of K, V))(OtherOptionEnumType, Nothing, lst, "Value", "Key", GetType(K), Description))
            End If

        End If

        If OtherOptionFound = False Then

            ' Each source item is copied as a key/value pair; "Value" is the displayed member,
            ' "Key" is the value member, and GetType(K) records the key type.
            Dim lst As New List(Of KeyValuePair(Of K, V))
            For Each fs In DS
                lst.Add(New KeyValuePair(Of K, V)(fs.Key, fs.Value))
            Next

            FilterCriteiraObj.OtherOptionsSelectionList.Add(New DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of K, V))(OtherOptionEnumType, Nothing, lst, "Value", "Key", GetType(K), Description))

        End If
    End Sub

    ''' <summary>
    ''' The property codes chosen in the properties option registered under Description.
    ''' </summary>
    Public Function GetPropertiesList(ByRef FilterCriteiraObj As FilterCriteira, Description As String) As List(Of String)
        ' Property options are registered with String keys and String values.
        Return GetSelectedOtherOptionValue(Of String, String)(FilterCriteiraObj, Description)
    End Function

    Public Function GetSelectedOtherOptionValue(Of K, V As Class)(ByRef FilterCriteiraObj As FilterCriteira, ByVal Description As String) As List(Of K)

        If String.IsNullOrEmpty(Description) Then
            Throw New Exception("Description is not filled")
        End If

        ' Both failure cases throw a plain Exception, so the caller must register the option
        ' before reading it.
        Dim SEL = FilterCriteiraObj.OtherOptionsSelectionList.Where(Function(A) A.Description = Description).ToList
        If SEL.Count = 0 Then
            Throw New Exception("Not Registed option")
        End If

        Dim V0 As New List(Of K)
        Dim NotFound As Boolean = True
        For Each fs As FilterSelection(Of OtherOptionsEnum) In SEL

            With CType(fs, DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of K, V)))

                If .Description = Description Then

                    ' With no selection, the method returns an empty list at once, even if more
                    ' entries share the description.
                    If .Value Is Nothing Then
                        Return V0
                    End If

                    If CheckObjectIfList(.Value) Then
                        For Each fs1 In .Value
                            ' Each selected item is found by reference identity, which the V As
                            ' Class constraint allows; it must be the same instance as the one in
                            ' DataSource, e.g. selecting objB from [("A",objA),("B",objB)] gives
                            ' "B".
                            Dim V1 = .DataSource.Where(Function(D) D.Value Is fs1).SingleOrDefault
                            ' If no item matches, V1 is an empty KeyValuePair, so the default of
                            ' K, Nothing for String, is added.
                            V0.Add(V1.Key)
                        Next
                    Else
                        Dim V1 = .DataSource.Where(Function(D) D.Value Is .Value).SingleOrDefault
                        V0.Add(V1.Key)
                    End If

                    ' Keys from every matching entry are appended to the same list.
                    NotFound = False
                End If

            End With

        Next
        If NotFound = True Then
            Throw New Exception("Not Registed option")
        End If
        Return V0
    End Function


End Module
End Namespace
