Imports dd.Sinc
Namespace Business.Wages
''' <summary>
''' Business object for one worker row. Each column is a typed DataField declared below, built in
''' the constructor, listed in AddDataFields and, for text columns, given a length rule in
''' AddDataFieldRules. A new column needs all four steps, plus a public property.
''' </summary>
Public Class Workers
    Inherits DD.Business.BusinessBase

    ''' <summary>
    ''' Each private field holds one column of the worker row. The public properties below only pass
    ''' values to and from these fields, with no checks of their own. Limits and rules live in the
    ''' constructor and in AddDataFieldRules.
    ''' </summary>
    Private _Number As DD.Data.DataField(Of Int16)
    ''' <summary>
    ''' Initials through TaxYearStartDate are all String fields. Each one gets its maximum length as
    ''' the last constructor argument and a TextRule with the same upper bound. None of them is
    ''' typed as a number or a date, even where the column name suggests one.
    ''' </summary>
    Private _Initials As DD.Data.DataField(Of String)
    Private _Surname As DD.Data.DataField(Of String)
    Private _FirstName As DD.Data.DataField(Of String)
    Private _Nickname As DD.Data.DataField(Of String)
    Private _JobDescr As DD.Data.DataField(Of String)
    Private _WorkGroup As DD.Data.DataField(Of String)
    Private _CoinGroup As DD.Data.DataField(Of String)
    Private _CoinNr As DD.Data.DataField(Of String)
    Private _IDNr As DD.Data.DataField(Of String)
    Private _PassportNr As DD.Data.DataField(Of String)
    Private _TaxNr As DD.Data.DataField(Of String)
    Private _CCTrustNr As DD.Data.DataField(Of String)
    Private _DirectiveNr As DD.Data.DataField(Of String)
    Private _Addr1 As DD.Data.DataField(Of String)
    Private _Addr2 As DD.Data.DataField(Of String)
    Private _Addr3 As DD.Data.DataField(Of String)
    Private _Addr4 As DD.Data.DataField(Of String)
    Private _Code As DD.Data.DataField(Of String)
    Private _BankBranch As DD.Data.DataField(Of String)
    Private _AccNo As DD.Data.DataField(Of String)
    Private _AccName As DD.Data.DataField(Of String)
    Private _AccType As DD.Data.DataField(Of String)
    Private _BirthDate As DD.Data.DataField(Of String)
    Private _StartDate As DD.Data.DataField(Of String)
    Private _ResignationDate As DD.Data.DataField(Of String)
    Private _TaxYearStartDate As DD.Data.DataField(Of String)
    ''' <summary>
    ''' StartWage, CurrentWage and PeriodLength are Single, while the last-period totals below are
    ''' Decimal. Keep the matching DbType in step when changing either type.
    ''' </summary>
    Private _StartWage As DD.Data.DataField(Of Single)
    ''' <summary>
    ''' CurrentWage has the same Single type as StartWage. Arithmetic between the two carries Single
    ''' rounding, so two values that print alike can still differ when compared with the equals
    ''' operator.
    ''' </summary>
    Private _CurrentWage As DD.Data.DataField(Of Single)
    Private _PeriodLength As DD.Data.DataField(Of Single)
    ''' <summary>
    ''' AnnualLeave through LastActiveDate are all String, including counts and rates such as
    ''' LeaveDays and PAYERate. Any arithmetic on them needs a parse step first, and at this level
    ''' only the text length is limited.
    ''' </summary>
    Private _AnnualLeave As DD.Data.DataField(Of String)
    Private _RoundCent As DD.Data.DataField(Of String)
    Private _PAYERate As DD.Data.DataField(Of String)
    Private _UnionRate As DD.Data.DataField(Of String)
    Private _NatOfPers As DD.Data.DataField(Of String)
    ''' <summary>
    ''' Fld01 to Fld30 are thirty String fields with an identical 40-character limit and empty
    ''' default. They differ only in column name.
    ''' </summary>
    Private _Fld01 As DD.Data.DataField(Of String)
    Private _Fld02 As DD.Data.DataField(Of String)
    Private _Fld03 As DD.Data.DataField(Of String)
    Private _Fld04 As DD.Data.DataField(Of String)
    Private _Fld05 As DD.Data.DataField(Of String)
    Private _Fld06 As DD.Data.DataField(Of String)
    Private _Fld07 As DD.Data.DataField(Of String)
    Private _Fld08 As DD.Data.DataField(Of String)
    Private _Fld09 As DD.Data.DataField(Of String)
    Private _Fld10 As DD.Data.DataField(Of String)
    Private _Fld11 As DD.Data.DataField(Of String)
    Private _Fld12 As DD.Data.DataField(Of String)
    Private _Fld13 As DD.Data.DataField(Of String)
    Private _Fld14 As DD.Data.DataField(Of String)
    Private _Fld15 As DD.Data.DataField(Of String)
    Private _Fld16 As DD.Data.DataField(Of String)
    Private _Fld17 As DD.Data.DataField(Of String)
    Private _Fld18 As DD.Data.DataField(Of String)
    Private _Fld19 As DD.Data.DataField(Of String)
    Private _Fld20 As DD.Data.DataField(Of String)
    Private _Fld21 As DD.Data.DataField(Of String)
    Private _Fld22 As DD.Data.DataField(Of String)
    Private _Fld23 As DD.Data.DataField(Of String)
    Private _Fld24 As DD.Data.DataField(Of String)
    Private _Fld25 As DD.Data.DataField(Of String)
    Private _Fld26 As DD.Data.DataField(Of String)
    Private _Fld27 As DD.Data.DataField(Of String)
    Private _Fld28 As DD.Data.DataField(Of String)
    Private _Fld29 As DD.Data.DataField(Of String)
    Private _Fld30 As DD.Data.DataField(Of String)
    ''' <summary>
    ''' AnnuityNo1 to AnnuityNo5 are five separate columns, not an array, each limited to 20
    ''' characters. Each is read and written only through its own property, so code that loops over
    ''' them must name all five.
    ''' </summary>
    Private _AnnuityNo1 As DD.Data.DataField(Of String)
    Private _AnnuityNo2 As DD.Data.DataField(Of String)
    Private _AnnuityNo3 As DD.Data.DataField(Of String)
    Private _AnnuityNo4 As DD.Data.DataField(Of String)
    Private _AnnuityNo5 As DD.Data.DataField(Of String)
    Private _Notes As DD.Data.DataField(Of String)
    ''' <summary>
    ''' EnvelopeMessage allows 80 characters. That is the third-largest text limit in the class,
    ''' after Notes and Photo.
    ''' </summary>
    Private _EnvelopeMessage As DD.Data.DataField(Of String)
    Private _TaxYearEndDate As DD.Data.DataField(Of String)
    Private _LeavePeriods As DD.Data.DataField(Of String)
    Private _LeaveDays As DD.Data.DataField(Of String)
    Private _LastActiveDate As DD.Data.DataField(Of String)
    ''' <summary>
    ''' The four totals are Decimal, and their constructors use DbType.Currency.
    ''' </summary>
    Private _LastBruto As DD.Data.DataField(Of Decimal)
    Private _LastAddit As DD.Data.DataField(Of Decimal)
    Private _LastDeduct As DD.Data.DataField(Of Decimal)
    Private _LastNetto As DD.Data.DataField(Of Decimal)
    ''' <summary>
    ''' TempCoinGroup has the same 2-character limit as CoinGroup. Any value that passes the
    ''' CoinGroup rule also passes the TempCoinGroup rule when copied across.
    ''' </summary>
    Private _TempCoinGroup As DD.Data.DataField(Of String)
    ''' <summary>
    ''' Active through OvertimeOn are one-character Strings whose default is empty. Code that treats
    ''' them as yes/no flags must handle the empty value a new worker starts with, as well as
    ''' whatever single character a stored row supplies.
    ''' </summary>
    Private _Active As DD.Data.DataField(Of String)
    Private _RoundOff As DD.Data.DataField(Of String)
    Private _DeductPAYE As DD.Data.DataField(Of String)
    Private _DeductUnion As DD.Data.DataField(Of String)
    Private _DeductUIF As DD.Data.DataField(Of String)
    Private _Benefits As DD.Data.DataField(Of String)
    Private _TempWorker As DD.Data.DataField(Of String)
    Private _OverDeduct As DD.Data.DataField(Of String)
    Private _Contractor As DD.Data.DataField(Of String)
    Private _Sex As DD.Data.DataField(Of String)
    Private _PaymentMet As DD.Data.DataField(Of String)
    Private _OvertimeOn As DD.Data.DataField(Of String)
    ''' <summary>
    ''' Named _New because the column is "New"; the property that exposes it is WorkerNew.
    ''' </summary>
    Private _New As DD.Data.DataField(Of String)
    ''' <summary>
    ''' OldActive is a separate column from Active with the same one-character limit. Writing one of
    ''' them leaves the other unchanged.
    ''' </summary>
    Private _OldActive As DD.Data.DataField(Of String)
    Private _Selected As DD.Data.DataField(Of String)
    ''' <summary>
    ''' Photo is held as text of up to 150 characters, not as binary data, so only a string value
    ''' can be placed here.
    ''' </summary>
    Private _Photo As DD.Data.DataField(Of String)
    Private _Payslip As DD.Data.DataField(Of String)
    Private _LabourBroker As DD.Data.DataField(Of String)
    ''' <summary>
    ''' Company, Status and UIFreason are Int16 fields with a default of 0. A new worker therefore
    ''' reads 0 from each until a value is set.
    ''' </summary>
    Private _Company As DD.Data.DataField(Of Int16)
    Private _Status As DD.Data.DataField(Of Int16)
    Private _UIFreason As DD.Data.DataField(Of Int16)
    ''' <summary>
    ''' VacationType is limited to one character. Language, declared next, allows twenty.
    ''' </summary>
    Private _VacationType As DD.Data.DataField(Of String)
    Private _Language As DD.Data.DataField(Of String)

    ''' <summary>
    ''' Int16 property for the field built with the fourth argument True. Values are limited to the
    ''' Int16 range.
    ''' </summary>
    Public Property Number() As Int16
        Get
            Return _Number.Value
        End Get
        Set(ByVal Value As Int16)
            ' A caller passing a wider integer relies on conversion to Int16 before this line
            ' runs. With implicit narrowing, an Integer of 40000 throws OverflowException at the
            ' call site, while 32767 is accepted.
            _Number.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Worked case for the 5-character limit: "ABCDE" has 5 characters and fits, while "ABCDEF" has
    ''' 6, one over, and falls outside the Initials TextRule.
    ''' </summary>
    Public Property Initials() As String
        Get
            Return _Initials.Value
        End Get
        Set(ByVal Value As String)
            _Initials.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Surname shares its 35-character limit with FirstName and the four address lines, so text
    ''' copied between any of these fields stays within the target's rule.
    ''' </summary>
    Public Property Surname() As String
        Get
            Return _Surname.Value
        End Get
        Set(ByVal Value As String)
            _Surname.Value = Value
        End Set
    End Property
    Public Property FirstName() As String
        Get
            Return _FirstName.Value
        End Get
        Set(ByVal Value As String)
            _FirstName.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Nickname allows 25 characters. A 35-character FirstName copied into it can be up to 10
    ''' characters over its limit.
    ''' </summary>
    Public Property Nickname() As String
        Get
            Return _Nickname.Value
        End Get
        Set(ByVal Value As String)
            _Nickname.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Only two characters fit in JobDescr. A value such as "Clerk", at 5 characters, falls outside
    ''' its TextRule even though the property accepts it.
    ''' </summary>
    Public Property JobDescr() As String
        Get
            Return _JobDescr.Value
        End Get
        Set(ByVal Value As String)
            _JobDescr.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' WorkGroup is limited to 2 characters like JobDescr and CoinGroup, so a 3-character value
    ''' falls outside its rule.
    ''' </summary>
    Public Property WorkGroup() As String
        Get
            Return _WorkGroup.Value
        End Get
        Set(ByVal Value As String)
            _WorkGroup.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' CoinGroup and TempCoinGroup share a 2-character limit. The setter here writes only
    ''' _CoinGroup and leaves TempCoinGroup as it was.
    ''' </summary>
    Public Property CoinGroup() As String
        Get
            Return _CoinGroup.Value
        End Get
        Set(ByVal Value As String)
            _CoinGroup.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' CoinNr is text of up to 14 characters, so leading zeros and non-digit characters are kept
    ''' exactly as given.
    ''' </summary>
    Public Property CoinNr() As String
        Get
            Return _CoinNr.Value
        End Get
        Set(ByVal Value As String)
            _CoinNr.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' IDNr allows 13 characters and PassportNr allows 16. Both rules start at 0, so a worker with
    ''' neither value set still passes.
    ''' </summary>
    Public Property IDNr() As String
        Get
            Return _IDNr.Value
        End Get
        Set(ByVal Value As String)
            _IDNr.Value = Value
        End Set
    End Property
    Public Property PassportNr() As String
        Get
            Return _PassportNr.Value
        End Get
        Set(ByVal Value As String)
            _PassportNr.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' TaxNr is text of up to 16 characters. A value with spaces or separators counts every
    ''' character toward that limit.
    ''' </summary>
    Public Property TaxNr() As String
        Get
            Return _TaxNr.Value
        End Get
        Set(ByVal Value As String)
            _TaxNr.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' CCTrustNr and DirectiveNr both allow up to 20 characters and start empty. Nothing here ties
    ''' one to the other.
    ''' </summary>
    Public Property CCTrustNr() As String
        Get
            Return _CCTrustNr.Value
        End Get
        Set(ByVal Value As String)
            _CCTrustNr.Value = Value
        End Set
    End Property
    Public Property DirectiveNr() As String
        Get
            Return _DirectiveNr.Value
        End Get
        Set(ByVal Value As String)
            _DirectiveNr.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' The four address lines are independent 35-character fields. Each is checked on its own, so
    ''' splitting a longer address across them is left to the caller.
    ''' </summary>
    Public Property Addr1() As String
        Get
            Return _Addr1.Value
        End Get
        Set(ByVal Value As String)
            _Addr1.Value = Value
        End Set
    End Property
    Public Property Addr2() As String
        Get
            Return _Addr2.Value
        End Get
        Set(ByVal Value As String)
            _Addr2.Value = Value
        End Set
    End Property
    Public Property Addr3() As String
        Get
            Return _Addr3.Value
        End Get
        Set(ByVal Value As String)
            _Addr3.Value = Value
        End Set
    End Property
    Public Property Addr4() As String
        Get
            Return _Addr4.Value
        End Get
        Set(ByVal Value As String)
            _Addr4.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Code allows 20 characters. Because it is a String, a value such as "0042" keeps its leading
    ''' zeros.
    ''' </summary>
    Public Property Code() As String
        Get
            Return _Code.Value
        End Get
        Set(ByVal Value As String)
            _Code.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' BankBranch holds up to 8 characters as text, so leading zeros in a branch value survive a
    ''' round trip.
    ''' </summary>
    Public Property BankBranch() As String
        Get
            Return _BankBranch.Value
        End Get
        Set(ByVal Value As String)
            _BankBranch.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' AccNo is text of up to 19 characters rather than a number type. A value starting with zeros
    ''' keeps them, where a numeric type would drop them.
    ''' </summary>
    Public Property AccNo() As String
        Get
            Return _AccNo.Value
        End Get
        Set(ByVal Value As String)
            _AccNo.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' AccName allows 30 characters, five fewer than Surname and FirstName. A full name built from
    ''' those two can exceed it.
    ''' </summary>
    Public Property AccName() As String
        Get
            Return _AccName.Value
        End Get
        Set(ByVal Value As String)
            _AccName.Value = Value
        End Set
    End Property
    Public Property AccType() As String
        Get
            Return _AccType.Value
        End Get
        Set(ByVal Value As String)
            _AccType.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' BirthDate is text, so comparing two such values with string operators orders them by
    ''' characters, not by time. That only matches calendar order when the format puts the largest
    ''' unit first.
    ''' </summary>
    Public Property BirthDate() As String
        Get
            Return _BirthDate.Value
        End Get
        Set(ByVal Value As String)
            _BirthDate.Value = Value
        End Set
    End Property
    Public Property StartDate() As String
        Get
            Return _StartDate.Value
        End Get
        Set(ByVal Value As String)
            _StartDate.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' ResignationDate starts empty on a new worker. A check for "has resigned" at this level can
    ''' only test the text, for example for an empty string.
    ''' </summary>
    Public Property ResignationDate() As String
        Get
            Return _ResignationDate.Value
        End Get
        Set(ByVal Value As String)
            _ResignationDate.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' TaxYearStartDate pairs with TaxYearEndDate, which is declared much further down. Both are
    ''' 10-character text, and nothing in this class checks that the end follows the start.
    ''' </summary>
    Public Property TaxYearStartDate() As String
        Get
            Return _TaxYearStartDate.Value
        End Get
        Set(ByVal Value As String)
            _TaxYearStartDate.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' StartWage is a Single, which keeps about seven significant digits. For example, 123456.78 is
    ''' stored as the nearest Single, 123456.78125, so a value read back may not equal the decimal
    ''' that was set.
    ''' </summary>
    Public Property StartWage() As Single
        Get
            Return _StartWage.Value
        End Get
        Set(ByVal Value As Single)
            _StartWage.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' CurrentWage can be set on its own. Nothing here keeps it in step with StartWage or compares
    ''' the two.
    ''' </summary>
    Public Property CurrentWage() As Single
        Get
            Return _CurrentWage.Value
        End Get
        Set(ByVal Value As Single)
            _CurrentWage.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' A new worker reads 0 here until a value is set, so a caller that divides by PeriodLength
    ''' must handle zero.
    ''' </summary>
    Public Property PeriodLength() As Single
        Get
            Return _PeriodLength.Value
        End Get
        Set(ByVal Value As Single)
            _PeriodLength.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' AnnualLeave is text of up to 10 characters. Its value has to be parsed before it can be
    ''' added to or compared numerically with other leave values.
    ''' </summary>
    Public Property AnnualLeave() As String
        Get
            Return _AnnualLeave.Value
        End Get
        Set(ByVal Value As String)
            _AnnualLeave.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' RoundCent is a 10-character text field. It is separate from RoundOff, which is a
    ''' one-character field further down.
    ''' </summary>
    Public Property RoundCent() As String
        Get
            Return _RoundCent.Value
        End Get
        Set(ByVal Value As String)
            _RoundCent.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' PAYERate is text, so parsing depends on culture. For example, Decimal.Parse("12.5") gives
    ''' 12.5 under the invariant culture but can give 125 under a culture that uses "." as a group
    ''' separator.
    ''' </summary>
    Public Property PAYERate() As String
        Get
            Return _PAYERate.Value
        End Get
        Set(ByVal Value As String)
            _PAYERate.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' UnionRate has the same 10-character text form as PAYERate and needs the same care when
    ''' parsed.
    ''' </summary>
    Public Property UnionRate() As String
        Get
            Return _UnionRate.Value
        End Get
        Set(ByVal Value As String)
            _UnionRate.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' NatOfPers holds at most one character, so any code value stored here must be a single
    ''' character.
    ''' </summary>
    Public Property NatOfPers() As String
        Get
            Return _NatOfPers.Value
        End Get
        Set(ByVal Value As String)
            _NatOfPers.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Fld01 reads and writes its own column only. The thirty FldNN properties share no storage and
    ''' no common accessor.
    ''' </summary>
    Public Property Fld01() As String
        Get
            Return _Fld01.Value
        End Get
        Set(ByVal Value As String)
            _Fld01.Value = Value
        End Set
    End Property
    Public Property Fld02() As String
        Get
            Return _Fld02.Value
        End Get
        Set(ByVal Value As String)
            _Fld02.Value = Value
        End Set
    End Property
    Public Property Fld03() As String
        Get
            Return _Fld03.Value
        End Get
        Set(ByVal Value As String)
            _Fld03.Value = Value
        End Set
    End Property
    Public Property Fld04() As String
        Get
            Return _Fld04.Value
        End Get
        Set(ByVal Value As String)
            _Fld04.Value = Value
        End Set
    End Property
    Public Property Fld05() As String
        Get
            Return _Fld05.Value
        End Get
        Set(ByVal Value As String)
            _Fld05.Value = Value
        End Set
    End Property
    Public Property Fld06() As String
        Get
            Return _Fld06.Value
        End Get
        Set(ByVal Value As String)
            _Fld06.Value = Value
        End Set
    End Property
    Public Property Fld07() As String
        Get
            Return _Fld07.Value
        End Get
        Set(ByVal Value As String)
            _Fld07.Value = Value
        End Set
    End Property
    Public Property Fld08() As String
        Get
            Return _Fld08.Value
        End Get
        Set(ByVal Value As String)
            _Fld08.Value = Value
        End Set
    End Property
    Public Property Fld09() As String
        Get
            Return _Fld09.Value
        End Get
        Set(ByVal Value As String)
            _Fld09.Value = Value
        End Set
    End Property
    Public Property Fld10() As String
        Get
            Return _Fld10.Value
        End Get
        Set(ByVal Value As String)
            _Fld10.Value = Value
        End Set
    End Property
    Public Property Fld11() As String
        Get
            Return _Fld11.Value
        End Get
        Set(ByVal Value As String)
            _Fld11.Value = Value
        End Set
    End Property
    Public Property Fld12() As String
        Get
            Return _Fld12.Value
        End Get
        Set(ByVal Value As String)
            _Fld12.Value = Value
        End Set
    End Property
    Public Property Fld13() As String
        Get
            Return _Fld13.Value
        End Get
        Set(ByVal Value As String)
            _Fld13.Value = Value
        End Set
    End Property
    Public Property Fld14() As String
        Get
            Return _Fld14.Value
        End Get
        Set(ByVal Value As String)
            _Fld14.Value = Value
        End Set
    End Property
    Public Property Fld15() As String
        Get
            Return _Fld15.Value
        End Get
        Set(ByVal Value As String)
            _Fld15.Value = Value
        End Set
    End Property
    Public Property Fld16() As String
        Get
            Return _Fld16.Value
        End Get
        Set(ByVal Value As String)
            _Fld16.Value = Value
        End Set
    End Property
    Public Property Fld17() As String
        Get
            Return _Fld17.Value
        End Get
        Set(ByVal Value As String)
            _Fld17.Value = Value
        End Set
    End Property
    Public Property Fld18() As String
        Get
            Return _Fld18.Value
        End Get
        Set(ByVal Value As String)
            _Fld18.Value = Value
        End Set
    End Property
    Public Property Fld19() As String
        Get
            Return _Fld19.Value
        End Get
        Set(ByVal Value As String)
            _Fld19.Value = Value
        End Set
    End Property
    Public Property Fld20() As String
        Get
            Return _Fld20.Value
        End Get
        Set(ByVal Value As String)
            _Fld20.Value = Value
        End Set
    End Property
    Public Property Fld21() As String
        Get
            Return _Fld21.Value
        End Get
        Set(ByVal Value As String)
            _Fld21.Value = Value
        End Set
    End Property
    Public Property Fld22() As String
        Get
            Return _Fld22.Value
        End Get
        Set(ByVal Value As String)
            _Fld22.Value = Value
        End Set
    End Property
    Public Property Fld23() As String
        Get
            Return _Fld23.Value
        End Get
        Set(ByVal Value As String)
            _Fld23.Value = Value
        End Set
    End Property
    Public Property Fld24() As String
        Get
            Return _Fld24.Value
        End Get
        Set(ByVal Value As String)
            _Fld24.Value = Value
        End Set
    End Property
    Public Property Fld25() As String
        Get
            Return _Fld25.Value
        End Get
        Set(ByVal Value As String)
            _Fld25.Value = Value
        End Set
    End Property
    Public Property Fld26() As String
        Get
            Return _Fld26.Value
        End Get
        Set(ByVal Value As String)
            _Fld26.Value = Value
        End Set
    End Property
    Public Property Fld27() As String
        Get
            Return _Fld27.Value
        End Get
        Set(ByVal Value As String)
            _Fld27.Value = Value
        End Set
    End Property
    Public Property Fld28() As String
        Get
            Return _Fld28.Value
        End Get
        Set(ByVal Value As String)
            _Fld28.Value = Value
        End Set
    End Property
    Public Property Fld29() As String
        Get
            Return _Fld29.Value
        End Get
        Set(ByVal Value As String)
            _Fld29.Value = Value
        End Set
    End Property
    Public Property Fld30() As String
        Get
            Return _Fld30.Value
        End Get
        Set(ByVal Value As String)
            _Fld30.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' AnnuityNo1 is the first of five 20-character text columns. Each one is empty on a new
    ''' worker.
    ''' </summary>
    Public Property AnnuityNo1() As String
        Get
            Return _AnnuityNo1.Value
        End Get
        Set(ByVal Value As String)
            _AnnuityNo1.Value = Value
        End Set
    End Property
    Public Property AnnuityNo2() As String
        Get
            Return _AnnuityNo2.Value
        End Get
        Set(ByVal Value As String)
            _AnnuityNo2.Value = Value
        End Set
    End Property
    Public Property AnnuityNo3() As String
        Get
            Return _AnnuityNo3.Value
        End Get
        Set(ByVal Value As String)
            _AnnuityNo3.Value = Value
        End Set
    End Property
    Public Property AnnuityNo4() As String
        Get
            Return _AnnuityNo4.Value
        End Get
        Set(ByVal Value As String)
            _AnnuityNo4.Value = Value
        End Set
    End Property
    Public Property AnnuityNo5() As String
        Get
            Return _AnnuityNo5.Value
        End Get
        Set(ByVal Value As String)
            _AnnuityNo5.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Notes accepts far longer text than any other property. The TextRule is the only limit at
    ''' this level, at 65535 characters.
    ''' </summary>
    Public Property Notes() As String
        Get
            Return _Notes.Value
        End Get
        Set(ByVal Value As String)
            _Notes.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' EnvelopeMessage accepts up to 80 characters under its TextRule. Longer text is stored here
    ''' without complaint until the rules are checked.
    ''' </summary>
    Public Property EnvelopeMessage() As String
        Get
            Return _EnvelopeMessage.Value
        End Get
        Set(ByVal Value As String)
            _EnvelopeMessage.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' TaxYearEndDate is text like TaxYearStartDate. Setting one does not change the other.
    ''' </summary>
    Public Property TaxYearEndDate() As String
        Get
            Return _TaxYearEndDate.Value
        End Get
        Set(ByVal Value As String)
            _TaxYearEndDate.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' LeavePeriods is text of up to 10 characters, so a value of "1.5" and a value of "1,5" both
    ''' pass the length rule. Which reading is meant is left to the parsing code.
    ''' </summary>
    Public Property LeavePeriods() As String
        Get
            Return _LeavePeriods.Value
        End Get
        Set(ByVal Value As String)
            _LeavePeriods.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' LeaveDays is held as text of up to 10 characters, separate from AnnualLeave and
    ''' LeavePeriods.
    ''' </summary>
    Public Property LeaveDays() As String
        Get
            Return _LeaveDays.Value
        End Get
        Set(ByVal Value As String)
            _LeaveDays.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' LastActiveDate is text of up to 10 characters and starts empty on a new worker.
    ''' </summary>
    Public Property LastActiveDate() As String
        Get
            Return _LastActiveDate.Value
        End Get
        Set(ByVal Value As String)
            _LastActiveDate.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' LastBruto is a Decimal, which holds base-10 fractions exactly. For example, 0.1D + 0.2D
    ''' equals 0.3D exactly, unlike the same sum in Single.
    ''' </summary>
    Public Property LastBruto() As Decimal
        Get
            Return _LastBruto.Value
        End Get
        Set(ByVal Value As Decimal)
            _LastBruto.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' LastAddit is one of the four Decimal totals. Its default is 0 and no range rule applies, so
    ''' negative values are accepted here.
    ''' </summary>
    Public Property LastAddit() As Decimal
        Get
            Return _LastAddit.Value
        End Get
        Set(ByVal Value As Decimal)
            _LastAddit.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' LastDeduct is Decimal with no rule attached. Any value the type can hold, including a
    ''' negative one, is accepted at this level.
    ''' </summary>
    Public Property LastDeduct() As Decimal
        Get
            Return _LastDeduct.Value
        End Get
        Set(ByVal Value As Decimal)
            _LastDeduct.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' LastNetto is set independently. Nothing in this class computes it from the other three
    ''' totals.
    ''' </summary>
    Public Property LastNetto() As Decimal
        Get
            Return _LastNetto.Value
        End Get
        Set(ByVal Value As Decimal)
            _LastNetto.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' TempCoinGroup is written separately from CoinGroup. Its setter writes only _TempCoinGroup.
    ''' </summary>
    Public Property TempCoinGroup() As String
        Get
            Return _TempCoinGroup.Value
        End Get
        Set(ByVal Value As String)
            _TempCoinGroup.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Active and OldActive are separate one-character columns. Setting Active does not touch
    ''' OldActive.
    ''' </summary>
    Public Property Active() As String
        Get
            Return _Active.Value
        End Get
        Set(ByVal Value As String)
            _Active.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' RoundOff is a one-character text column, distinct from the 10-character RoundCent.
    ''' </summary>
    Public Property RoundOff() As String
        Get
            Return _RoundOff.Value
        End Get
        Set(ByVal Value As String)
            _RoundOff.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' DeductPAYE is one character of text. A multi-character value such as "Yes" falls outside its
    ''' TextRule.
    ''' </summary>
    Public Property DeductPAYE() As String
        Get
            Return _DeductPAYE.Value
        End Get
        Set(ByVal Value As String)
            _DeductPAYE.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' DeductUnion is a one-character text value that starts empty on a new worker.
    ''' </summary>
    Public Property DeductUnion() As String
        Get
            Return _DeductUnion.Value
        End Get
        Set(ByVal Value As String)
            _DeductUnion.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' DeductUIF holds one character and starts empty on a new worker.
    ''' </summary>
    Public Property DeductUIF() As String
        Get
            Return _DeductUIF.Value
        End Get
        Set(ByVal Value As String)
            _DeductUIF.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Benefits is a one-character text column with an empty default.
    ''' </summary>
    Public Property Benefits() As String
        Get
            Return _Benefits.Value
        End Get
        Set(ByVal Value As String)
            _Benefits.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' TempWorker holds at most one character and starts empty.
    ''' </summary>
    Public Property TempWorker() As String
        Get
            Return _TempWorker.Value
        End Get
        Set(ByVal Value As String)
            _TempWorker.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' OverDeduct holds at most one character and starts empty.
    ''' </summary>
    Public Property OverDeduct() As String
        Get
            Return _OverDeduct.Value
        End Get
        Set(ByVal Value As String)
            _OverDeduct.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Contractor holds at most one character. It is independent of LabourBroker, which is a
    ''' separate one-character column.
    ''' </summary>
    Public Property Contractor() As String
        Get
            Return _Contractor.Value
        End Get
        Set(ByVal Value As String)
            _Contractor.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Sex is a one-character text column. Any value longer than one character falls outside its
    ''' TextRule.
    ''' </summary>
    Public Property Sex() As String
        Get
            Return _Sex.Value
        End Get
        Set(ByVal Value As String)
            _Sex.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' PaymentMet holds at most one character and starts empty.
    ''' </summary>
    Public Property PaymentMet() As String
        Get
            Return _PaymentMet.Value
        End Get
        Set(ByVal Value As String)
            _PaymentMet.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' OvertimeOn holds at most one character and starts empty.
    ''' </summary>
    Public Property OvertimeOn() As String
        Get
            Return _OvertimeOn.Value
        End Get
        Set(ByVal Value As String)
            _OvertimeOn.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the "New" column through _New.
    ''' </summary>
    Public Property WorkerNew() As String
        Get
            Return _New.Value
        End Get
        Set(ByVal Value As String)
            _New.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' OldActive is read and written on its own. No code here copies Active into it.
    ''' </summary>
    Public Property OldActive() As String
        Get
            Return _OldActive.Value
        End Get
        Set(ByVal Value As String)
            _OldActive.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Selected is a one-character column with an empty default.
    ''' </summary>
    Public Property Selected() As String
        Get
            Return _Selected.Value
        End Get
        Set(ByVal Value As String)
            _Selected.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Photo is text of up to 150 characters, checked only for length at this level.
    ''' </summary>
    Public Property Photo() As String
        Get
            Return _Photo.Value
        End Get
        Set(ByVal Value As String)
            _Photo.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' On a new worker the getter returns "0", not the empty string that the neighbouring
    ''' one-character fields start with. Code that tests for an empty value to detect "not set" will
    ''' not see one here.
    ''' </summary>
    Public Property Payslip() As String
        Get
            Return _Payslip.Value
        End Get
        Set(ByVal Value As String)
            _Payslip.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' LabourBroker is a one-character column that starts empty.
    ''' </summary>
    Public Property LabourBroker() As String
        Get
            Return _LabourBroker.Value
        End Get
        Set(ByVal Value As String)
            _LabourBroker.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Company is Int16 like Number. Its field is the only one built with False as the fifth
    ''' constructor argument.
    ''' </summary>
    Public Property Company() As Int16
        Get
            Return _Company.Value
        End Get
        Set(ByVal Value As Int16)
            _Company.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Status has no range rule, so any Int16 value, negative ones included, is accepted at this
    ''' level. A new worker reads 0.
    ''' </summary>
    Public Property Status() As Int16
        Get
            Return _Status.Value
        End Get
        Set(ByVal Value As Int16)
            _Status.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' UIFreason is Int16 with a default of 0 and no rule. Every value from -32768 to 32767 is
    ''' accepted here.
    ''' </summary>
    Public Property UIFreason() As Int16
        Get
            Return _UIFreason.Value
        End Get
        Set(ByVal Value As Int16)
            _UIFreason.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' VacationType is a one-character text column.
    ''' </summary>
    Public Property VacationType() As String
        Get
            Return _VacationType.Value
        End Get
        Set(ByVal Value As String)
            _VacationType.Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Language allows up to 20 characters, unlike the one-character VacationType above it.
    ''' </summary>
    Public Property Language() As String
        Get
            Return _Language.Value
        End Get
        Set(ByVal Value As String)
            _Language.Value = Value
        End Set
    End Property

    ''' <summary>
    ''' The constructor first hands the five command texts to the base class, then creates every
    ''' field, then registers the fields and their rules. Each property getter reads .Value on its
    ''' field, so calling a property before that field's line here has run would throw
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New()
        ' The five statements are passed in the order add, update, delete, get, list, and the five
        ' command types below line up with them by position. Every command is CommandType.Text, so
        ' each resource must hold statement text rather than a procedure name.
        MyBase.New(New DD.Data.StoredProcedures( _
            My.Resources.AddWorker, _
            My.Resources.UpdateWorker, _
            My.Resources.DeleteWorker, _
            My.Resources.GetWorker, _
            My.Resources.ListWorker _
           , CommandType.Text _
           , CommandType.Text _
           , CommandType.Text _
           , CommandType.Text _
           , CommandType.Text _
        )
        )

        ' Number is the only field whose fourth argument is True. As an Int16 it holds -32768 to
        ' 32767, so worker numbers above 32767 cannot be held here.
        _Number = New DD.Data.DataField(Of Int16)("Number" _
            , DbType.Int16 _
            , CType(0, Int16) _
            , True _
            , True _
            , 0 _
        )
        ' The last argument is the field's maximum length, and the same number appears twice in
        ' AddDataFieldRules: once as the rule's upper bound and once inside the message text. When
        ' a length changes, update all three, or the rule and the message will disagree with the
        ' field.
        _Initials = New DD.Data.DataField(Of String)("Initials" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 5 _
        )
        ' Surname takes the same arguments as the other text fields: an empty default, False
        ' fourth, True fifth and its own limit of 35.
        _Surname = New DD.Data.DataField(Of String)("Surname" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 35 _
        )
        ' FirstName repeats the Surname block with the same 35-character limit.
        _FirstName = New DD.Data.DataField(Of String)("FirstName" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 35 _
        )
        ' Nickname uses a smaller limit of 25, shorter than FirstName's 35.
        _Nickname = New DD.Data.DataField(Of String)("Nickname" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 25 _
        )
        ' JobDescr, WorkGroup and CoinGroup are each limited to 2 characters, the same as
        ' TempCoinGroup further down.
        _JobDescr = New DD.Data.DataField(Of String)("JobDescr" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 2 _
        )
        _WorkGroup = New DD.Data.DataField(Of String)("WorkGroup" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 2 _
        )
        _CoinGroup = New DD.Data.DataField(Of String)("CoinGroup" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 2 _
        )
        ' CoinNr allows 14 characters; its TextRule upper bound is also 14.
        _CoinNr = New DD.Data.DataField(Of String)("CoinNr" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 14 _
        )
        ' IDNr allows 13 characters, and its rule bound is 13, so a 14-character value falls
        ' outside the rule.
        _IDNr = New DD.Data.DataField(Of String)("IDNr" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 13 _
        )
        ' PassportNr and TaxNr, the next field, both use a 16-character limit.
        _PassportNr = New DD.Data.DataField(Of String)("PassportNr" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 16 _
        )
        _TaxNr = New DD.Data.DataField(Of String)("TaxNr" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 16 _
        )
        ' CCTrustNr and DirectiveNr, the next field, both use a 20-character limit.
        _CCTrustNr = New DD.Data.DataField(Of String)("CCTrustNr" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 20 _
        )
        _DirectiveNr = New DD.Data.DataField(Of String)("DirectiveNr" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 20 _
        )
        ' All four address fields are built with the same type, empty default, flags and
        ' 35-character limit. Only the column name differs between them.
        _Addr1 = New DD.Data.DataField(Of String)("Addr1" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 35 _
        )
        _Addr2 = New DD.Data.DataField(Of String)("Addr2" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 35 _
        )
        _Addr3 = New DD.Data.DataField(Of String)("Addr3" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 35 _
        )
        _Addr4 = New DD.Data.DataField(Of String)("Addr4" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 35 _
        )
        ' Code has a limit of 20, matching its TextRule.
        _Code = New DD.Data.DataField(Of String)("Code" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 20 _
        )
        ' BankBranch is 8 characters; AccNo, next, is 19 and AccName is 30.
        _BankBranch = New DD.Data.DataField(Of String)("BankBranch" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 8 _
        )
        _AccNo = New DD.Data.DataField(Of String)("AccNo" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 19 _
        )
        _AccName = New DD.Data.DataField(Of String)("AccName" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 30 _
        )
        ' AccType and the other one-character flags below have a limit of 1. So a value of "10" or
        ' any longer text fails validation even if it means the same thing as a single character.
        _AccType = New DD.Data.DataField(Of String)("AccType" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        ' Dates are kept as strings of at most 10 characters, not as date types. Nothing at this
        ' level checks that the text is a valid date; only its length is checked.
        _BirthDate = New DD.Data.DataField(Of String)("BirthDate" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        ' StartDate, ResignationDate and TaxYearStartDate use the same 10-character text form as
        ' BirthDate.
        _StartDate = New DD.Data.DataField(Of String)("StartDate" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        _ResignationDate = New DD.Data.DataField(Of String)("ResignationDate" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        _TaxYearStartDate = New DD.Data.DataField(Of String)("TaxYearStartDate" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        ' Wage fields are Single and stored as DbType.Single. Their last argument is 0, and they
        ' get no TextRule.
        _StartWage = New DD.Data.DataField(Of Single)("StartWage" _
            , DbType.Single _
            , 0.0F _
            , False _
            , True _
            , 0 _
        )
        ' CurrentWage starts at 0.0F like StartWage, so a new worker has both wage values at zero.
        _CurrentWage = New DD.Data.DataField(Of Single)("CurrentWage" _
            , DbType.Single _
            , 0.0F _
            , False _
            , True _
            , 0 _
        )
        ' PeriodLength is also Single with a 0.0F default, and it has no rule that would keep it
        ' away from zero.
        _PeriodLength = New DD.Data.DataField(Of Single)("PeriodLength" _
            , DbType.Single _
            , 0.0F _
            , False _
            , True _
            , 0 _
        )
        ' From AnnualLeave to UnionRate the limit is 10, the same as the date fields, though these
        ' hold numbers and rates as text.
        _AnnualLeave = New DD.Data.DataField(Of String)("AnnualLeave" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        _RoundCent = New DD.Data.DataField(Of String)("RoundCent" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        _PAYERate = New DD.Data.DataField(Of String)("PAYERate" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        _UnionRate = New DD.Data.DataField(Of String)("UnionRate" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        ' NatOfPers is limited to one character, unlike the 10-character fields just above it.
        _NatOfPers = New DD.Data.DataField(Of String)("NatOfPers" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        ' The thirty FldNN blocks are identical apart from the column name: a String type, an
        ' empty default, False fourth, True fifth and a limit of 40.
        _Fld01 = New DD.Data.DataField(Of String)("Fld01" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld02 = New DD.Data.DataField(Of String)("Fld02" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld03 = New DD.Data.DataField(Of String)("Fld03" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld04 = New DD.Data.DataField(Of String)("Fld04" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld05 = New DD.Data.DataField(Of String)("Fld05" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld06 = New DD.Data.DataField(Of String)("Fld06" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld07 = New DD.Data.DataField(Of String)("Fld07" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld08 = New DD.Data.DataField(Of String)("Fld08" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld09 = New DD.Data.DataField(Of String)("Fld09" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld10 = New DD.Data.DataField(Of String)("Fld10" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld11 = New DD.Data.DataField(Of String)("Fld11" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld12 = New DD.Data.DataField(Of String)("Fld12" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld13 = New DD.Data.DataField(Of String)("Fld13" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld14 = New DD.Data.DataField(Of String)("Fld14" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld15 = New DD.Data.DataField(Of String)("Fld15" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld16 = New DD.Data.DataField(Of String)("Fld16" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld17 = New DD.Data.DataField(Of String)("Fld17" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld18 = New DD.Data.DataField(Of String)("Fld18" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld19 = New DD.Data.DataField(Of String)("Fld19" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld20 = New DD.Data.DataField(Of String)("Fld20" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld21 = New DD.Data.DataField(Of String)("Fld21" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld22 = New DD.Data.DataField(Of String)("Fld22" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld23 = New DD.Data.DataField(Of String)("Fld23" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld24 = New DD.Data.DataField(Of String)("Fld24" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld25 = New DD.Data.DataField(Of String)("Fld25" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld26 = New DD.Data.DataField(Of String)("Fld26" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld27 = New DD.Data.DataField(Of String)("Fld27" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld28 = New DD.Data.DataField(Of String)("Fld28" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld29 = New DD.Data.DataField(Of String)("Fld29" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        _Fld30 = New DD.Data.DataField(Of String)("Fld30" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 40 _
        )
        ' The five AnnuityNoN blocks are identical apart from the column name, each with a
        ' 20-character limit.
        _AnnuityNo1 = New DD.Data.DataField(Of String)("AnnuityNo1" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 20 _
        )
        _AnnuityNo2 = New DD.Data.DataField(Of String)("AnnuityNo2" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 20 _
        )
        _AnnuityNo3 = New DD.Data.DataField(Of String)("AnnuityNo3" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 20 _
        )
        _AnnuityNo4 = New DD.Data.DataField(Of String)("AnnuityNo4" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 20 _
        )
        _AnnuityNo5 = New DD.Data.DataField(Of String)("AnnuityNo5" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 20 _
        )
        ' Notes allows up to 65535 characters, far more than any other field. The same limit is
        ' repeated in its TextRule and message below and must be changed in all three places
        ' together.
        _Notes = New DD.Data.DataField(Of String)("Notes" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 65535 _
        )
        ' EnvelopeMessage uses a limit of 80, matching its TextRule and message.
        _EnvelopeMessage = New DD.Data.DataField(Of String)("EnvelopeMessage" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 80 _
        )
        ' TaxYearEndDate is built here, far from TaxYearStartDate, but with the same 10-character
        ' limit.
        _TaxYearEndDate = New DD.Data.DataField(Of String)("TaxYearEndDate" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        ' LeavePeriods and LeaveDays, next, are 10-character text fields like AnnualLeave.
        _LeavePeriods = New DD.Data.DataField(Of String)("LeavePeriods" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        _LeaveDays = New DD.Data.DataField(Of String)("LeaveDays" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        _LastActiveDate = New DD.Data.DataField(Of String)("LastActiveDate" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 10 _
        )
        ' The four last-period totals are Decimal and stored as DbType.Currency, unlike the Single
        ' wage fields above. Keep new money fields consistent with whichever group they belong to.
        _LastBruto = New DD.Data.DataField(Of Decimal)("LastBruto" _
            , DbType.Currency _
            , 0D _
            , False _
            , True _
            , 0 _
        )
        ' LastAddit, LastDeduct and LastNetto repeat the LastBruto arguments exactly: Decimal,
        ' Currency, 0D and a last argument of 0.
        _LastAddit = New DD.Data.DataField(Of Decimal)("LastAddit" _
            , DbType.Currency _
            , 0D _
            , False _
            , True _
            , 0 _
        )
        _LastDeduct = New DD.Data.DataField(Of Decimal)("LastDeduct" _
            , DbType.Currency _
            , 0D _
            , False _
            , True _
            , 0 _
        )
        _LastNetto = New DD.Data.DataField(Of Decimal)("LastNetto" _
            , DbType.Currency _
            , 0D _
            , False _
            , True _
            , 0 _
        )
        ' TempCoinGroup uses the 2-character limit of CoinGroup.
        _TempCoinGroup = New DD.Data.DataField(Of String)("TempCoinGroup" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 2 _
        )
        ' From Active through OvertimeOn each field is a one-character String with an empty
        ' default, built with False fourth and True fifth like the other text fields.
        _Active = New DD.Data.DataField(Of String)("Active" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _RoundOff = New DD.Data.DataField(Of String)("RoundOff" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _DeductPAYE = New DD.Data.DataField(Of String)("DeductPAYE" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _DeductUnion = New DD.Data.DataField(Of String)("DeductUnion" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _DeductUIF = New DD.Data.DataField(Of String)("DeductUIF" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _Benefits = New DD.Data.DataField(Of String)("Benefits" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _TempWorker = New DD.Data.DataField(Of String)("TempWorker" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _OverDeduct = New DD.Data.DataField(Of String)("OverDeduct" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _Contractor = New DD.Data.DataField(Of String)("Contractor" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _Sex = New DD.Data.DataField(Of String)("Sex" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _PaymentMet = New DD.Data.DataField(Of String)("PaymentMet" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _OvertimeOn = New DD.Data.DataField(Of String)("OvertimeOn" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        ' The column and field are named "New", but the public property is WorkerNew. Look up this
        ' column by that property name, not by "New".
        _New = New DD.Data.DataField(Of String)("New" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        ' OldActive and Selected, next, are built like Active, with a one-character limit and an
        ' empty default.
        _OldActive = New DD.Data.DataField(Of String)("OldActive" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        _Selected = New DD.Data.DataField(Of String)("Selected" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        ' Photo allows up to 150 characters; its TextRule repeats the 150.
        _Photo = New DD.Data.DataField(Of String)("Photo" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 150 _
        )
        ' Payslip is the only text field whose default is not empty. A new worker starts with "0",
        ' which is one character and so passes its limit of 1.
        _Payslip = New DD.Data.DataField(Of String)("Payslip" _
            , DbType.String _
            , "0" _
            , False _
            , True _
            , 1 _
        )
        ' LabourBroker is one character with an empty default, unlike Payslip just above it.
        _LabourBroker = New DD.Data.DataField(Of String)("LabourBroker" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        ' Company is the only field whose fifth argument is False; every other field passes True
        ' there. Keep that difference when copying this block for a new field.
        _Company = New DD.Data.DataField(Of Int16)("Company" _
            , DbType.Int16 _
            , CType(0, Int16) _
            , False _
            , False _
            , 0 _
        )
        ' Status and UIFreason take the same arguments as Company except the fifth, which is True
        ' for them.
        _Status = New DD.Data.DataField(Of Int16)("Status" _
            , DbType.Int16 _
            , CType(0, Int16) _
            , False _
            , True _
            , 0 _
        )
        _UIFreason = New DD.Data.DataField(Of Int16)("UIFreason" _
            , DbType.Int16 _
            , CType(0, Int16) _
            , False _
            , True _
            , 0 _
        )
        ' VacationType is one character. It is the last one-character field built in the
        ' constructor.
        _VacationType = New DD.Data.DataField(Of String)("VacationType" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 1 _
        )
        ' Language allows up to 20 characters, not 1 like the other single-letter-sized flags
        ' above it.
        _Language = New DD.Data.DataField(Of String)("Language" _
            , DbType.String _
            , String.Empty _
            , False _
            , True _
            , 20 _
        )

        ' Fields is empty until this call; no field is in the collection before it.
        AddDataFields()
        ' This runs once Fields holds all 104 fields built above, and before any rules exist.
        ManageDataFields()
        ' Runs last because each rule refers to a field that must already be built.
        AddDataFieldRules()

    End Sub

    ''' <summary>
    ''' Builds a fully set up worker, then attaches a database engine. Me.New() must come first so
    ''' that the fields, the Fields list and the rules exist before DataEngine is set.
    ''' </summary>
    Public Sub New(ByVal engine As DD.Data.DBEngine)
        ' Visual Basic requires Me.New or MyBase.New to be the first statement of a constructor.
        ' The base class is therefore built once, through the parameterless constructor's
        ' MyBase.New call.
        Me.New()
        ' Stored on the object so that the instance GetList can use it without an engine argument.
        Me.DataEngine = engine
    End Sub

    ''' <summary>
    ''' Returns a fresh worker built by the parameterless constructor. The new object has no engine
    ''' of its own assigned here.
    ''' </summary>
    Public Overrides Function GetNewInstance() As DD.Business.BusinessBase
        ' The return type is the base class, so a caller that needs Workers properties must cast
        ' the result. Each call runs the full parameterless constructor, building and registering
        ' all 104 fields and then reaching AddDataFieldRules.
        Return New Workers
    End Function

    ''' <summary>
    ''' Lists all workers using this object's own DataEngine. Call it only after an engine has been
    ''' set, for example through the engine constructor.
    ''' </summary>
    Public Overridable Function GetList() As System.Collections.Generic.List(Of Workers)
        ' This call binds to the Shared overload because it passes one argument. A call with no
        ' argument would bind back to this method and recurse.
        Return GetList(DataEngine)
    End Function

    ''' <summary>
    ''' Shared form that takes the engine directly, so no Workers instance is needed first. It hands
    ''' the work to the base class generic GetList for this type.
    ''' </summary>
    Public Shared Function GetList(ByVal engine As DD.Data.DBEngine) As System.Collections.Generic.List(Of Workers)
        ' Being Shared, this method cannot read an instance DataEngine, so the caller supplies the
        ' engine. The type argument Workers fixes the element type of the returned list.
        Return DD.Business.BusinessBase.GetList(Of Workers)(engine)
    End Function

    ''' <summary>
    ''' Registers every field in the same order as the declarations and the constructor. A field
    ''' missing from this list would be left out of whatever the base class does with Fields.
    ''' </summary>
    Protected Sub AddDataFields()
        ' The method makes 104 Fields.Add calls, one per declared field, with each field added
        ' once. Laying this block beside the declaration block shows any field left out.
        Fields.Add(_Number)
        Fields.Add(_Initials)
        Fields.Add(_Surname)
        Fields.Add(_FirstName)
        Fields.Add(_Nickname)
        Fields.Add(_JobDescr)
        Fields.Add(_WorkGroup)
        Fields.Add(_CoinGroup)
        Fields.Add(_CoinNr)
        Fields.Add(_IDNr)
        Fields.Add(_PassportNr)
        Fields.Add(_TaxNr)
        Fields.Add(_CCTrustNr)
        Fields.Add(_DirectiveNr)
        Fields.Add(_Addr1)
        Fields.Add(_Addr2)
        Fields.Add(_Addr3)
        Fields.Add(_Addr4)
        Fields.Add(_Code)
        Fields.Add(_BankBranch)
        Fields.Add(_AccNo)
        Fields.Add(_AccName)
        Fields.Add(_AccType)
        Fields.Add(_BirthDate)
        Fields.Add(_StartDate)
        Fields.Add(_ResignationDate)
        Fields.Add(_TaxYearStartDate)
        Fields.Add(_StartWage)
        Fields.Add(_CurrentWage)
        Fields.Add(_PeriodLength)
        Fields.Add(_AnnualLeave)
        Fields.Add(_RoundCent)
        Fields.Add(_PAYERate)
        Fields.Add(_UnionRate)
        Fields.Add(_NatOfPers)
        Fields.Add(_Fld01)
        Fields.Add(_Fld02)
        Fields.Add(_Fld03)
        Fields.Add(_Fld04)
        Fields.Add(_Fld05)
        Fields.Add(_Fld06)
        Fields.Add(_Fld07)
        Fields.Add(_Fld08)
        Fields.Add(_Fld09)
        Fields.Add(_Fld10)
        Fields.Add(_Fld11)
        Fields.Add(_Fld12)
        Fields.Add(_Fld13)
        Fields.Add(_Fld14)
        Fields.Add(_Fld15)
        Fields.Add(_Fld16)
        Fields.Add(_Fld17)
        Fields.Add(_Fld18)
        Fields.Add(_Fld19)
        Fields.Add(_Fld20)
        Fields.Add(_Fld21)
        Fields.Add(_Fld22)
        Fields.Add(_Fld23)
        Fields.Add(_Fld24)
        Fields.Add(_Fld25)
        Fields.Add(_Fld26)
        Fields.Add(_Fld27)
        Fields.Add(_Fld28)
        Fields.Add(_Fld29)
        Fields.Add(_Fld30)
        Fields.Add(_AnnuityNo1)
        Fields.Add(_AnnuityNo2)
        Fields.Add(_AnnuityNo3)
        Fields.Add(_AnnuityNo4)
        Fields.Add(_AnnuityNo5)
        ' Notes is registered like any other text field. Its large limit changes nothing about how
        ' it is added.
        Fields.Add(_Notes)
        Fields.Add(_EnvelopeMessage)
        Fields.Add(_TaxYearEndDate)
        Fields.Add(_LeavePeriods)
        Fields.Add(_LeaveDays)
        Fields.Add(_LastActiveDate)
        ' The four Decimal totals are added in declaration order, between LastActiveDate and
        ' TempCoinGroup.
        Fields.Add(_LastBruto)
        Fields.Add(_LastAddit)
        Fields.Add(_LastDeduct)
        Fields.Add(_LastNetto)
        Fields.Add(_TempCoinGroup)
        Fields.Add(_Active)
        Fields.Add(_RoundOff)
        Fields.Add(_DeductPAYE)
        Fields.Add(_DeductUnion)
        Fields.Add(_DeductUIF)
        Fields.Add(_Benefits)
        Fields.Add(_TempWorker)
        Fields.Add(_OverDeduct)
        Fields.Add(_Contractor)
        Fields.Add(_Sex)
        Fields.Add(_PaymentMet)
        Fields.Add(_OvertimeOn)
        ' _New is added like every other field. The DataField it adds was built with the name
        ' "New".
        Fields.Add(_New)
        Fields.Add(_OldActive)
        Fields.Add(_Selected)
        Fields.Add(_Photo)
        Fields.Add(_Payslip)
        Fields.Add(_LabourBroker)
        ' Company, Status and UIFreason are Int16 like Number. Only Number and Company differ from
        ' the rest in their constructor flags.
        Fields.Add(_Company)
        Fields.Add(_Status)
        Fields.Add(_UIFreason)
        ' VacationType and Language are text, so they also close AddDataFieldRules. That method
        ' keeps this order but skips the 11 numeric fields.
        Fields.Add(_VacationType)
        Fields.Add(_Language)
    End Sub

    ''' <summary>
    ''' Of the 104 fields in Fields, 93 are String, and each of those 93 gets exactly one TextRule
    ''' below. The 11 Int16, Single and Decimal fields get none. If the early return fires, no
    ''' TextRule objects are created at all.
    ''' </summary>
    Protected Sub AddDataFieldRules()
        ' Rule building stops here when the rules manager already holds rules for this object. So
        ' calling this method again, or building the object more than once, never registers a
        ' second set of rules.
        If RulesManager.HasRulesFor(Me) Then Return
        ' Only String fields get rules. Number, Company, Status, UIFreason, the three Single wage
        ' fields and the four Decimal totals have no range rule here, so any value their types can
        ' hold is accepted at this level.
        Dim rules As New System.Collections.Generic.List(Of DD.Business.Rules.Rule)
        ' Every text rule runs from 0 to the length given as the last constructor argument of the
        ' same field. A zero lower bound means an empty string always passes, so the String.Empty
        ' defaults are valid as soon as the object is created.
        rules.Add(New DD.Business.Rules.TextRule(_Initials, 0, 5, "Initials must be between 0 and 5 characters in length."))
        ' Surname's bound of 35 and the 35 in its message both match the constructor's last
        ' argument. The same holds for every rule below.
        rules.Add(New DD.Business.Rules.TextRule(_Surname, 0, 35, "Surname must be between 0 and 35 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_FirstName, 0, 35, "FirstName must be between 0 and 35 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Nickname, 0, 25, "Nickname must be between 0 and 25 characters in length."))
        ' With bounds 0 and 2, "AB" passes and "ABC" does not. An empty JobDescr also passes.
        rules.Add(New DD.Business.Rules.TextRule(_JobDescr, 0, 2, "JobDescr must be between 0 and 2 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_WorkGroup, 0, 2, "WorkGroup must be between 0 and 2 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_CoinGroup, 0, 2, "CoinGroup must be between 0 and 2 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_CoinNr, 0, 14, "CoinNr must be between 0 and 14 characters in length."))
        ' IDNr: a 13-character value passes; adding one more character puts it outside the rule.
        rules.Add(New DD.Business.Rules.TextRule(_IDNr, 0, 13, "IDNr must be between 0 and 13 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_PassportNr, 0, 16, "PassportNr must be between 0 and 16 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_TaxNr, 0, 16, "TaxNr must be between 0 and 16 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_CCTrustNr, 0, 20, "CCTrustNr must be between 0 and 20 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_DirectiveNr, 0, 20, "DirectiveNr must be between 0 and 20 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Addr1, 0, 35, "Addr1 must be between 0 and 35 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Addr2, 0, 35, "Addr2 must be between 0 and 35 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Addr3, 0, 35, "Addr3 must be between 0 and 35 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Addr4, 0, 35, "Addr4 must be between 0 and 35 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Code, 0, 20, "Code must be between 0 and 20 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_BankBranch, 0, 8, "BankBranch must be between 0 and 8 characters in length."))
        ' AccNo's bound is 19. The rule checks only length, so a value holding letters passes as
        ' long as it is short enough.
        rules.Add(New DD.Business.Rules.TextRule(_AccNo, 0, 19, "AccNo must be between 0 and 19 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_AccName, 0, 30, "AccName must be between 0 and 30 characters in length."))
        ' With an upper bound of 1, "Y" passes and "Yes" fails, even though both may be meant the
        ' same way.
        rules.Add(New DD.Business.Rules.TextRule(_AccType, 0, 1, "AccType must be between 0 and 1 characters in length."))
        ' The date rules check length alone. An eleven-character date text fails while a
        ' ten-character nonsense string passes.
        rules.Add(New DD.Business.Rules.TextRule(_BirthDate, 0, 10, "BirthDate must be between 0 and 10 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_StartDate, 0, 10, "StartDate must be between 0 and 10 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_ResignationDate, 0, 10, "ResignationDate must be between 0 and 10 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_TaxYearStartDate, 0, 10, "TaxYearStartDate must be between 0 and 10 characters in length."))
        ' AnnualLeave, RoundCent, PAYERate and UnionRate share a 10-character bound, so any
        ' numeric text up to ten characters passes whether or not it parses.
        rules.Add(New DD.Business.Rules.TextRule(_AnnualLeave, 0, 10, "AnnualLeave must be between 0 and 10 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_RoundCent, 0, 10, "RoundCent must be between 0 and 10 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_PAYERate, 0, 10, "PAYERate must be between 0 and 10 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_UnionRate, 0, 10, "UnionRate must be between 0 and 10 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_NatOfPers, 0, 1, "NatOfPers must be between 0 and 1 characters in length."))
        ' Each FldNN rule repeats its field name inside the message. A copied line that changes
        ' the field but not the text would report the wrong name.
        rules.Add(New DD.Business.Rules.TextRule(_Fld01, 0, 40, "Fld01 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld02, 0, 40, "Fld02 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld03, 0, 40, "Fld03 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld04, 0, 40, "Fld04 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld05, 0, 40, "Fld05 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld06, 0, 40, "Fld06 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld07, 0, 40, "Fld07 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld08, 0, 40, "Fld08 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld09, 0, 40, "Fld09 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld10, 0, 40, "Fld10 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld11, 0, 40, "Fld11 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld12, 0, 40, "Fld12 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld13, 0, 40, "Fld13 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld14, 0, 40, "Fld14 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld15, 0, 40, "Fld15 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld16, 0, 40, "Fld16 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld17, 0, 40, "Fld17 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld18, 0, 40, "Fld18 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld19, 0, 40, "Fld19 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld20, 0, 40, "Fld20 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld21, 0, 40, "Fld21 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld22, 0, 40, "Fld22 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld23, 0, 40, "Fld23 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld24, 0, 40, "Fld24 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld25, 0, 40, "Fld25 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld26, 0, 40, "Fld26 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld27, 0, 40, "Fld27 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld28, 0, 40, "Fld28 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld29, 0, 40, "Fld29 must be between 0 and 40 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Fld30, 0, 40, "Fld30 must be between 0 and 40 characters in length."))
        ' The five annuity rules share a bound of 20 and differ only in field and message.
        rules.Add(New DD.Business.Rules.TextRule(_AnnuityNo1, 0, 20, "AnnuityNo1 must be between 0 and 20 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_AnnuityNo2, 0, 20, "AnnuityNo2 must be between 0 and 20 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_AnnuityNo3, 0, 20, "AnnuityNo3 must be between 0 and 20 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_AnnuityNo4, 0, 20, "AnnuityNo4 must be between 0 and 20 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_AnnuityNo5, 0, 20, "AnnuityNo5 must be between 0 and 20 characters in length."))
        ' This limit and its message must match the 65535 passed to the _Notes constructor.
        rules.Add(New DD.Business.Rules.TextRule(_Notes, 0, 65535, "Notes must be between 0 and 65535 characters in length."))
        ' EnvelopeMessage: 80 characters pass, 81 do not.
        rules.Add(New DD.Business.Rules.TextRule(_EnvelopeMessage, 0, 80, "EnvelopeMessage must be between 0 and 80 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_TaxYearEndDate, 0, 10, "TaxYearEndDate must be between 0 and 10 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_LeavePeriods, 0, 10, "LeavePeriods must be between 0 and 10 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_LeaveDays, 0, 10, "LeaveDays must be between 0 and 10 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_LastActiveDate, 0, 10, "LastActiveDate must be between 0 and 10 characters in length."))
        ' TempCoinGroup's rule matches CoinGroup's bound of 2.
        rules.Add(New DD.Business.Rules.TextRule(_TempCoinGroup, 0, 2, "TempCoinGroup must be between 0 and 2 characters in length."))
        ' From Active to OvertimeOn each rule has the bounds 0 and 1, so the empty default and any
        ' single character pass.
        rules.Add(New DD.Business.Rules.TextRule(_Active, 0, 1, "Active must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_RoundOff, 0, 1, "RoundOff must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_DeductPAYE, 0, 1, "DeductPAYE must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_DeductUnion, 0, 1, "DeductUnion must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_DeductUIF, 0, 1, "DeductUIF must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Benefits, 0, 1, "Benefits must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_TempWorker, 0, 1, "TempWorker must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_OverDeduct, 0, 1, "OverDeduct must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Contractor, 0, 1, "Contractor must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Sex, 0, 1, "Sex must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_PaymentMet, 0, 1, "PaymentMet must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_OvertimeOn, 0, 1, "OvertimeOn must be between 0 and 1 characters in length."))
        ' The rule for _New keeps the column name "New" in its message, not the property name
        ' WorkerNew.
        rules.Add(New DD.Business.Rules.TextRule(_New, 0, 1, "New must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_OldActive, 0, 1, "OldActive must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_Selected, 0, 1, "Selected must be between 0 and 1 characters in length."))
        ' Photo's bound of 150 matches its constructor limit.
        rules.Add(New DD.Business.Rules.TextRule(_Photo, 0, 150, "Photo must be between 0 and 150 characters in length."))
        ' Payslip's bound of 1 means a value such as "00", with length 2, falls outside this rule
        ' even though its default "0" fits.
        rules.Add(New DD.Business.Rules.TextRule(_Payslip, 0, 1, "Payslip must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_LabourBroker, 0, 1, "LabourBroker must be between 0 and 1 characters in length."))
        rules.Add(New DD.Business.Rules.TextRule(_VacationType, 0, 1, "VacationType must be between 0 and 1 characters in length."))
        ' Language is the last rule. A new rule belongs above the RulesManager.Add call, since
        ' that call is where the list is handed over.
        rules.Add(New DD.Business.Rules.TextRule(_Language, 0, 20, "Language must be between 0 and 20 characters in length."))
        ' Registers the whole list at once, so all the length rules for this object are added
        ' together or not at all.
        RulesManager.Add(Me, rules)
    End Sub

End Class
End Namespace
