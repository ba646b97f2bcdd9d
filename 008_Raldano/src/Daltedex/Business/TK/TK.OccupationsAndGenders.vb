' Serves occupation and gender lookups for the TK business manager as deferred Entity Framework
' queries, each built on a persistence class created over the shared DataContext. The occupation
' queries filter unit-occupation links by cluster code, property code, active flag and a set of
' unit IDs, then sort by occupation name. That unit-ID set comes from one unit, from a unit plus
' the IDs SetUnitIDsList gathers, or from a user's rules or admin units. Rows are fetched only
' when the caller enumerates the result, so the DataContext must still be open then.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Linq
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Core
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext


Namespace Daltedex.Business.TK

    Partial Public Class TK
        Inherits Raldano.Daltedex.Base.BusinessManagerBase
        Implements Interfaces.TK.ITK

#Region "Private Property"
#End Region

#Region "Public Function"
#Region "Occupation"
        Public Function GetUnitOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Int32) As System.Linq.IQueryable(Of Entities.UnitOccupation) Implements Interfaces.TK.ITK.GetUnitOccupations
            Dim UnitOccupationPst As New UnitOccupationPrst(DataContext)
            ' Only active links for this exact cluster, property and unit are kept, and the link
            ' rows themselves are returned, sorted by their occupation's name.
            Return UnitOccupationPst.GetAll().Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.UnitID = UnitID AndAlso i.Active = True).Select(Function(i) i).OrderBy(Function(i) i.Occupation.OccupationName)
        End Function

        Public Function GetUnitAndItsChildsOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Int32) As System.Linq.IQueryable(Of Entities.Occupation) Implements Interfaces.TK.ITK.GetUnitAndItsChildsOccupations
            Dim UnitOccupationPst As New UnitOccupationPrst(DataContext)


            ' The requested unit goes into the list before SetUnitIDsList runs, so its own
            ' occupations are included with the IDs that call adds, and the list is read when the
            ' query is enumerated.
            UnitIDsList.Add(UnitID)
            SetUnitIDsList(UnitID)

            Return UnitOccupationPst.GetAll().Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso UnitIDsList.Contains(i.UnitID) AndAlso i.Active).Select(Function(i) i.Occupation).OrderBy(Function(Occupation) Occupation.OccupationName)
        End Function

        Public Function GetUnitAndItsChildsOccupationsByUserID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Int32, ByVal UserID As Integer) As System.Linq.IQueryable(Of Entities.Occupation) Implements Interfaces.TK.ITK.GetUnitAndItsChildsOccupationsByUserID
            Dim UnitOccupationPst As New UnitOccupationPrst(DataContext)
            Dim UnitIDsList As Collections.Generic.List(Of Integer)
            Dim bST As Raldano.Daltedex.Business.ST.ST = Nothing

            ' A UnitID of 0 selects no single unit, so the user's admin units, taken from the ST
            ' manager on this same DataContext, supply the IDs.
            If UnitID = 0 Then
                bST = New Raldano.Daltedex.Business.ST.ST(DataContext)
                UnitIDsList = bST.GetAdminUnitsByUserID(ClusterCode, PropertyCode, UserID).Select(Function(i) i.UnitID).ToList()
            Else
                UnitIDsList = SetRulesUnitIDsList(UnitID, ClusterCode, PropertyCode, UserID)
            End If



            Return UnitOccupationPst.GetAll().Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso UnitIDsList.Contains(i.UnitID) AndAlso i.Active).Select(Function(i) i.Occupation).OrderBy(Function(Occupation) Occupation.OccupationName)
        End Function

        Public Function GetOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String) As System.Linq.IQueryable(Of Entities.Occupation) Implements Interfaces.TK.ITK.GetOccupations
            Dim OccupationPrst As New OccupationPrst(DataContext)
            ' No Active filter is applied here, so every occupation for the cluster and property
            ' is returned.
            Return OccupationPrst.GetAll().Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode).Select(Function(i) i).OrderBy(Function(i) i.OccupationName)
        End Function
#End Region

#Region "Gender"
        Public Function GetGenders() As System.Linq.IQueryable(Of Entities.Gender) Implements Interfaces.TK.ITK.GetGenders
            Dim GenderPrst As New GenderPrst(DataContext)
            ' Genders are not scoped by cluster or property, so every gender is returned, ordered
            ' by name.
            Return GenderPrst.GetAll().Select(Function(i) i).OrderBy(Function(i) i.GenderName)
        End Function
#End Region


#End Region

    End Class
End Namespace
