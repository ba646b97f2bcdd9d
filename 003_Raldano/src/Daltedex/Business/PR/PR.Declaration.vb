Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Tables.Payroll.AnnualBenefit
Imports Raldano.Daltedex.Entities.Extensions.Views.Security.PayrollCalendar
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation.Employee
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Views
Imports Raldano.Daltedex.Common.CalendarHelper

Namespace Daltedex.Business.PR
Partial Public Class PR
	Inherits Raldano.Daltedex.Base.BusinessManagerBase
	Implements Raldano.Daltedex.Interfaces.PR.IPR

End Class
End Namespace
