' Stand-in for the master program's pay field record (tblPayField), which can't be had here.
Imports DD.Data

Namespace Global.DD.Master.Business

    ''' <summary>
    ''' A pay screen field: its number, type, description, flags, colours and formula.
    ''' </summary>
    Public Class PayField
        Inherits MasterRecord

        Public Sub New()
            MyBase.New("PayFieldId", New StoredProcedures(
                "INSERT INTO tblPayField ([Number], [Type], Description, Editable, NegativeBalance, PrintWage, " &
                "PrintNotZero, ClearPeriodEnd, ClearYearEnd, FormatHour, Decimals, Factor, PercentageTaxable, " &
                "CalculateSick, IncludeBenefits, ForeColor, BackColor, SColor, CalculateLeavePeriods, Changed, " &
                "FullHours, Formula, CalculateUIF, Equity, LegacyId, LegacyDbId, PayFieldId) VALUES (@Number, @Type, " &
                "@Description, @Editable, @NegativeBalance, @PrintWage, @PrintNotZero, @ClearPeriodEnd, @ClearYearEnd, " &
                "@FormatHour, @Decimals, @Factor, @PercentageTaxable, @CalculateSick, @IncludeBenefits, @ForeColor, " &
                "@BackColor, @SColor, @CalculateLeavePeriods, @Changed, @FullHours, @Formula, @CalculateUIF, @Equity, " &
                "@LegacyId, @LegacyDbId, @PayFieldId)",
                "UPDATE tblPayField SET [Number] = @Number, [Type] = @Type, Description = @Description, " &
                "Editable = @Editable, NegativeBalance = @NegativeBalance, PrintWage = @PrintWage, " &
                "PrintNotZero = @PrintNotZero, ClearPeriodEnd = @ClearPeriodEnd, ClearYearEnd = @ClearYearEnd, " &
                "FormatHour = @FormatHour, Decimals = @Decimals, Factor = @Factor, " &
                "PercentageTaxable = @PercentageTaxable, CalculateSick = @CalculateSick, " &
                "IncludeBenefits = @IncludeBenefits, ForeColor = @ForeColor, BackColor = @BackColor, SColor = @SColor, " &
                "CalculateLeavePeriods = @CalculateLeavePeriods, Changed = @Changed, FullHours = @FullHours, " &
                "Formula = @Formula, CalculateUIF = @CalculateUIF, Equity = @Equity, LegacyId = @LegacyId, " &
                "LegacyDbId = @LegacyDbId WHERE PayFieldId = @PayFieldId",
                "DELETE FROM tblPayField WHERE PayFieldId = @PayFieldId",
                "SELECT * FROM tblPayField WHERE PayFieldId = @PayFieldId",
                "ListPayField",
                CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.StoredProcedure))
            AddFields(_Number, _Type, _Description, _Editable, _NegativeBalance, _PrintWage, _PrintNotZero,
                _ClearPeriodEnd, _ClearYearEnd, _FormatHour, _Decimals, _Factor, _PercentageTaxable,
                _CalculateSick, _IncludeBenefits, _ForeColor, _BackColor, _SColor, _CalculateLeavePeriods,
                _Changed, _FullHours, _Formula, _CalculateUIF, _Equity)
            AddRules()
        End Sub

        Public Sub New(ByVal engine As DBEngine)
            Me.New()
            DataEngine = engine
        End Sub

        Public Overrides Function GetNewInstance() As Global.DD.Business.BusinessBase
            Return New PayField
        End Function

        Private _Number As New DataField(Of Integer)("Number", DbType.Int32, 0, False, False, 0)
        Public Property [Number]() As Integer
            Get
                Return _Number.Value
            End Get
            Set(ByVal value As Integer)
                _Number.Value = value
            End Set
        End Property

        Private _Type As New DataField(Of Integer)("Type", DbType.Int32, 0, False, False, 0)
        Public Property [Type]() As Integer
            Get
                Return _Type.Value
            End Get
            Set(ByVal value As Integer)
                _Type.Value = value
            End Set
        End Property

        Private _Description As New DataField(Of String)("Description", DbType.String, String.Empty, False, False, 50)
        Public Property Description() As String
            Get
                Return _Description.Value
            End Get
            Set(ByVal value As String)
                _Description.Value = value
            End Set
        End Property

        Private _Editable As New DataField(Of Boolean)("Editable", DbType.Boolean, False, False, False, 0)
        Public Property Editable() As Boolean
            Get
                Return _Editable.Value
            End Get
            Set(ByVal value As Boolean)
                _Editable.Value = value
            End Set
        End Property

        Private _NegativeBalance As New DataField(Of Boolean)("NegativeBalance", DbType.Boolean, False, False, False, 0)
        Public Property NegativeBalance() As Boolean
            Get
                Return _NegativeBalance.Value
            End Get
            Set(ByVal value As Boolean)
                _NegativeBalance.Value = value
            End Set
        End Property

        Private _PrintWage As New DataField(Of Boolean)("PrintWage", DbType.Boolean, False, False, False, 0)
        Public Property PrintWage() As Boolean
            Get
                Return _PrintWage.Value
            End Get
            Set(ByVal value As Boolean)
                _PrintWage.Value = value
            End Set
        End Property

        Private _PrintNotZero As New DataField(Of String)("PrintNotZero", DbType.String, String.Empty, False, False, 10)
        Public Property PrintNotZero() As String
            Get
                Return _PrintNotZero.Value
            End Get
            Set(ByVal value As String)
                _PrintNotZero.Value = value
            End Set
        End Property

        Private _ClearPeriodEnd As New DataField(Of Boolean)("ClearPeriodEnd", DbType.Boolean, False, False, False, 0)
        Public Property ClearPeriodEnd() As Boolean
            Get
                Return _ClearPeriodEnd.Value
            End Get
            Set(ByVal value As Boolean)
                _ClearPeriodEnd.Value = value
            End Set
        End Property

        Private _ClearYearEnd As New DataField(Of Boolean)("ClearYearEnd", DbType.Boolean, False, False, False, 0)
        Public Property ClearYearEnd() As Boolean
            Get
                Return _ClearYearEnd.Value
            End Get
            Set(ByVal value As Boolean)
                _ClearYearEnd.Value = value
            End Set
        End Property

        Private _FormatHour As New DataField(Of Boolean)("FormatHour", DbType.Boolean, False, False, False, 0)
        Public Property FormatHour() As Boolean
            Get
                Return _FormatHour.Value
            End Get
            Set(ByVal value As Boolean)
                _FormatHour.Value = value
            End Set
        End Property

        Private _Decimals As New DataField(Of Short)("Decimals", DbType.Int16, 0S, False, False, 0)
        Public Property Decimals() As Short
            Get
                Return _Decimals.Value
            End Get
            Set(ByVal value As Short)
                _Decimals.Value = value
            End Set
        End Property

        Private _Factor As New DataField(Of Short)("Factor", DbType.Int16, 0S, False, False, 0)
        Public Property Factor() As Short
            Get
                Return _Factor.Value
            End Get
            Set(ByVal value As Short)
                _Factor.Value = value
            End Set
        End Property

        Private _PercentageTaxable As New DataField(Of Integer)("PercentageTaxable", DbType.Int32, 0, False, False, 0)
        Public Property PercentageTaxable() As Integer
            Get
                Return _PercentageTaxable.Value
            End Get
            Set(ByVal value As Integer)
                _PercentageTaxable.Value = value
            End Set
        End Property

        Private _CalculateSick As New DataField(Of Boolean)("CalculateSick", DbType.Boolean, False, False, False, 0)
        Public Property CalculateSick() As Boolean
            Get
                Return _CalculateSick.Value
            End Get
            Set(ByVal value As Boolean)
                _CalculateSick.Value = value
            End Set
        End Property

        Private _IncludeBenefits As New DataField(Of Boolean)("IncludeBenefits", DbType.Boolean, False, False, False, 0)
        Public Property IncludeBenefits() As Boolean
            Get
                Return _IncludeBenefits.Value
            End Get
            Set(ByVal value As Boolean)
                _IncludeBenefits.Value = value
            End Set
        End Property

        Private _ForeColor As New DataField(Of Integer)("ForeColor", DbType.Int32, 0, False, False, 0)
        Public Property ForeColor() As Integer
            Get
                Return _ForeColor.Value
            End Get
            Set(ByVal value As Integer)
                _ForeColor.Value = value
            End Set
        End Property

        Private _BackColor As New DataField(Of Integer)("BackColor", DbType.Int32, 0, False, False, 0)
        Public Property BackColor() As Integer
            Get
                Return _BackColor.Value
            End Get
            Set(ByVal value As Integer)
                _BackColor.Value = value
            End Set
        End Property

        Private _SColor As New DataField(Of Integer)("SColor", DbType.Int32, 0, False, False, 0)
        Public Property SColor() As Integer
            Get
                Return _SColor.Value
            End Get
            Set(ByVal value As Integer)
                _SColor.Value = value
            End Set
        End Property

        Private _CalculateLeavePeriods As New DataField(Of Boolean)("CalculateLeavePeriods", DbType.Boolean, False, False, False, 0)
        Public Property CalculateLeavePeriods() As Boolean
            Get
                Return _CalculateLeavePeriods.Value
            End Get
            Set(ByVal value As Boolean)
                _CalculateLeavePeriods.Value = value
            End Set
        End Property

        Private _Changed As New DataField(Of Boolean)("Changed", DbType.Boolean, False, False, False, 0)
        Public Property Changed() As Boolean
            Get
                Return _Changed.Value
            End Get
            Set(ByVal value As Boolean)
                _Changed.Value = value
            End Set
        End Property

        Private _FullHours As New DataField(Of Boolean)("FullHours", DbType.Boolean, False, False, False, 0)
        Public Property FullHours() As Boolean
            Get
                Return _FullHours.Value
            End Get
            Set(ByVal value As Boolean)
                _FullHours.Value = value
            End Set
        End Property

        Private _Formula As New DataField(Of String)("Formula", DbType.String, String.Empty, False, False, 65535)
        Public Property Formula() As String
            Get
                Return _Formula.Value
            End Get
            Set(ByVal value As String)
                _Formula.Value = value
            End Set
        End Property

        Private _CalculateUIF As New DataField(Of Boolean)("CalculateUIF", DbType.Boolean, False, False, False, 0)
        Public Property CalculateUIF() As Boolean
            Get
                Return _CalculateUIF.Value
            End Get
            Set(ByVal value As Boolean)
                _CalculateUIF.Value = value
            End Set
        End Property

        Private _Equity As New DataField(Of Boolean)("Equity", DbType.Boolean, False, False, False, 0)
        Public Property Equity() As Boolean
            Get
                Return _Equity.Value
            End Get
            Set(ByVal value As Boolean)
                _Equity.Value = value
            End Set
        End Property

    End Class
End Namespace
