' Maps a pay-screen field definition onto DD.Business.BusinessBase: a Short Number, a type code, a
' description, many Boolean flags, three Integer values, several short strings and a long Formula
' text. The five resource SQL commands for add, update, delete, get and list go to the base
' through StoredProcedures. The constructor must create all 24 DataFields before AddDataFields
' puts them into Fields. After that, ManageDataFields runs, and then AddDataFieldRules registers
' length rules for the six String fields only. Lists are loaded through the base's generic GetList
' with a DBEngine.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports DD.Data
Imports DD.Business

Namespace Business.Wages

    Public Class PayScreenFields
        Inherits DD.Business.BusinessBase
#Region " Property Fields "

        ''' <summary>
        ''' Number is the only field built with True as the fourth DataField argument. It uses
        ''' DbType.Int16, so it holds -32768 to 32767.
        ''' </summary>
        Private _Number As DataField(Of Short)
        Private _Tipe As DataField(Of Short)
        Private _Descr As DataField(Of String)
        ''' <summary>
        ''' Every Boolean field in this class is built with DbType.Boolean, default False and a last
        ''' argument of 2, and none of them gets a TextRule.
        ''' </summary>
        Private _Editable As DataField(Of Boolean)
        Private _NegBal As DataField(Of Boolean)
        Private _PrintWage As DataField(Of Boolean)
        ''' <summary>
        ''' PrintNot0 is a String of up to 4 characters, not a Boolean like the flags around it.
        ''' </summary>
        Private _PrintNot0 As DataField(Of String)
        Private _ClearPEnd As DataField(Of Boolean)
        Private _ClearYEnd As DataField(Of Boolean)
        Private _FormatHour As DataField(Of Boolean)
        ''' <summary>
        ''' Decimals, Factor and PercTaxable are kept as strings, so no numeric parsing happens
        ''' here. A value such as "12.5" stays text, and the limits are 1, 10 and 10 characters.
        ''' </summary>
        Private _Decimals As DataField(Of String)
        Private _Factor As DataField(Of String)
        Private _PercTaxable As DataField(Of String)
        Private _CalcSick As DataField(Of Boolean)
        Private _InclBenefits As DataField(Of Boolean)
        ''' <summary>
        ''' The three Integer fields use DbType.Int32, default 0 and length 0, and have no rule.
        ''' </summary>
        Private _FColor As DataField(Of Integer)
        Private _BColor As DataField(Of Integer)
        Private _SColor As DataField(Of Integer)
        Private _CalcLeavePeriods As DataField(Of Boolean)
        Private _Changed As DataField(Of Boolean)
        Private _FullHours As DataField(Of Boolean)
        ''' <summary>
        ''' Formula is the only field allowed up to 65535 characters.
        ''' </summary>
        Private _Formula As DataField(Of String)
        Private _CalcUIF As DataField(Of Boolean)
        Private _Equity As DataField(Of Boolean)


#End Region

#Region " Properties "

        ''' <summary>
        ''' Under Option Strict On, setting this from an Integer needs an explicit CShort, and
        ''' CShort(40000) throws OverflowException because 40000 exceeds 32767.
        ''' </summary>
        Public Property Number() As Short
            Get
                Return _Number.Value
            End Get
            Set(ByVal value As Short)
                _Number.Value = value
            End Set
        End Property

        Public Property Tipe() As Short
            Get
                Return _Tipe.Value
            End Get
            Set(ByVal value As Short)
                _Tipe.Value = value
            End Set
        End Property

        Public Property Descr() As String
            Get
                Return _Descr.Value
            End Get
            Set(ByVal value As String)
                _Descr.Value = value
            End Set
        End Property

        Public Property Editable() As Boolean
            Get
                Return _Editable.Value
            End Get
            Set(ByVal value As Boolean)
                _Editable.Value = value
            End Set
        End Property

        Public Property NegBal() As Boolean
            Get
                Return _NegBal.Value
            End Get
            Set(ByVal value As Boolean)
                _NegBal.Value = value
            End Set
        End Property

        Public Property PrintWage() As Boolean
            Get
                Return _PrintWage.Value
            End Get
            Set(ByVal value As Boolean)
                _PrintWage.Value = value
            End Set
        End Property

        Public Property PrintNot0() As String
            Get
                Return _PrintNot0.Value
            End Get
            Set(ByVal value As String)
                _PrintNot0.Value = value
            End Set
        End Property

        Public Property ClearPEnd() As Boolean
            Get
                Return _ClearPEnd.Value
            End Get
            Set(ByVal value As Boolean)
                _ClearPEnd.Value = value
            End Set
        End Property

        Public Property ClearYEnd() As Boolean
            Get
                Return _ClearYEnd.Value
            End Get
            Set(ByVal value As Boolean)
                _ClearYEnd.Value = value
            End Set
        End Property

        Public Property FormatHour() As Boolean
            Get
                Return _FormatHour.Value
            End Get
            Set(ByVal value As Boolean)
                _FormatHour.Value = value
            End Set
        End Property

        ''' <summary>
        ''' The default is String.Empty, so a caller that converts Decimals to a number must handle
        ''' the empty case.
        ''' </summary>
        Public Property Decimals() As String
            Get
                Return _Decimals.Value
            End Get
            Set(ByVal value As String)
                _Decimals.Value = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored text exactly as held, with no conversion to a number.
        ''' </summary>
        Public Property Factor() As String
            Get
                Return _Factor.Value
            End Get
            Set(ByVal value As String)
                _Factor.Value = value
            End Set
        End Property

        Public Property PercTaxable() As String
            Get
                Return _PercTaxable.Value
            End Get
            Set(ByVal value As String)
                _PercTaxable.Value = value
            End Set
        End Property

        Public Property CalcSick() As Boolean
            Get
                Return _CalcSick.Value
            End Get
            Set(ByVal value As Boolean)
                _CalcSick.Value = value
            End Set
        End Property

        Public Property InclBenefits() As Boolean
            Get
                Return _InclBenefits.Value
            End Get
            Set(ByVal value As Boolean)
                _InclBenefits.Value = value
            End Set
        End Property

        Public Property FColor() As Integer
            Get
                Return _FColor.Value
            End Get
            Set(ByVal value As Integer)
                _FColor.Value = value
            End Set
        End Property

        Public Property BColor() As Integer
            Get
                Return _BColor.Value
            End Get
            Set(ByVal value As Integer)
                _BColor.Value = value
            End Set
        End Property

        Public Property SColor() As Integer
            Get
                Return _SColor.Value
            End Get
            Set(ByVal value As Integer)
                _SColor.Value = value
            End Set
        End Property

        Public Property CalcLeavePeriods() As Boolean
            Get
                Return _CalcLeavePeriods.Value
            End Get
            Set(ByVal value As Boolean)
                _CalcLeavePeriods.Value = value
            End Set
        End Property

        Public Property Changed() As Boolean
            Get
                Return _Changed.Value
            End Get
            Set(ByVal value As Boolean)
                _Changed.Value = value
            End Set
        End Property

        Public Property FullHours() As Boolean
            Get
                Return _FullHours.Value
            End Get
            Set(ByVal value As Boolean)
                _FullHours.Value = value
            End Set
        End Property

        Public Property Formula() As String
            Get
                Return _Formula.Value
            End Get
            Set(ByVal value As String)
                _Formula.Value = value
            End Set
        End Property

        Public Property CalcUIF() As Boolean
            Get
                Return _CalcUIF.Value
            End Get
            Set(ByVal value As Boolean)
                _CalcUIF.Value = value
            End Set
        End Property

        Public Property Equity() As Boolean
            Get
                Return _Equity.Value
            End Get
            Set(ByVal value As Boolean)
                _Equity.Value = value
            End Set
        End Property

#End Region

#Region " Constructor(s) "
        Public Sub New()
            ' All five command strings use CommandType.Text, so each resource is run as SQL text
            ' and not as a procedure name.
            MyBase.New(New StoredProcedures(My.Resources.AddPayField, My.Resources.UpdatePayField, My.Resources.DeletePayField, My.Resources.GetPayField, My.Resources.ListPayField, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text, CommandType.Text))

            ' The arguments are the column name, a DbType that matches the .NET type (Int16 for
            ' Short, Int32 for Integer, Boolean, String), a default value, a flag that is True
            ' only here, True, and a length.
            _Number = New DataField(Of Short)("Number", DbType.Int16, 0S, True, True, 0)
            _Tipe = New DataField(Of Short)("Tipe", DbType.Int16, 0S, False, True, 0)
            ' For String fields the last argument equals the TextRule maximum, for example 25 for
            ' Descr. Boolean fields use 2 and numeric fields use 0.
            _Descr = New DataField(Of String)("Descr", DbType.String, String.Empty, False, True, 25)
            _Editable = New DataField(Of Boolean)("Editable", DbType.Boolean, False, False, True, 2)
            _NegBal = New DataField(Of Boolean)("NegBal", DbType.Boolean, False, False, True, 2)
            _PrintWage = New DataField(Of Boolean)("PrintWage", DbType.Boolean, False, False, True, 2)
            _PrintNot0 = New DataField(Of String)("PrintNot0", DbType.String, String.Empty, False, True, 4)
            _ClearPEnd = New DataField(Of Boolean)("ClearPEnd", DbType.Boolean, False, False, True, 2)
            _ClearYEnd = New DataField(Of Boolean)("ClearYEnd", DbType.Boolean, False, False, True, 2)
            _FormatHour = New DataField(Of Boolean)("FormatHour", DbType.Boolean, False, False, True, 2)
            _Decimals = New DataField(Of String)("Decimals", DbType.String, String.Empty, False, True, 1)
            _Factor = New DataField(Of String)("Factor", DbType.String, String.Empty, False, True, 10)
            _PercTaxable = New DataField(Of String)("PercTaxable", DbType.String, String.Empty, False, True, 10)
            _CalcSick = New DataField(Of Boolean)("CalcSick", DbType.Boolean, False, False, True, 2)
            _InclBenefits = New DataField(Of Boolean)("InclBenefits", DbType.Boolean, False, False, True, 2)
            _FColor = New DataField(Of Integer)("FColor", DbType.Int32, 0, False, True, 0)
            _BColor = New DataField(Of Integer)("BColor", DbType.Int32, 0, False, True, 0)
            _SColor = New DataField(Of Integer)("SColor", DbType.Int32, 0, False, True, 0)
            _CalcLeavePeriods = New DataField(Of Boolean)("CalcLeavePeriods", DbType.Boolean, False, False, True, 2)
            _Changed = New DataField(Of Boolean)("Changed", DbType.Boolean, False, False, True, 2)
            _FullHours = New DataField(Of Boolean)("FullHours", DbType.Boolean, False, False, True, 2)
            ' 65535 is 2^16 - 1, and the same figure is used for the Formula TextRule.
            _Formula = New DataField(Of String)("Formula", DbType.String, String.Empty, False, True, 65535)
            _CalcUIF = New DataField(Of Boolean)("CalcUIF", DbType.Boolean, False, False, True, 2)
            _Equity = New DataField(Of Boolean)("Equity", DbType.Boolean, False, False, True, 2)

            ' Add data fields
            AddDataFields()

            ' Perform field management
            ManageDataFields()

            ' Add any data field rules
            AddDataFieldRules()
        End Sub

        Public Sub New(ByVal engine As DD.Data.DBEngine)
            Me.New()
            ' Set after Me.New(), so the constructor's field and rule setup runs without this
            ' engine.
            DataEngine = engine
        End Sub
#End Region

#Region " Overrides "
        Public Overrides Function GetNewInstance() As DD.Business.BusinessBase
            ' Built with the parameterless constructor, so the result does not get this instance's
            ' DataEngine.
            Return New PayScreenFields
        End Function
#End Region

#Region " List Methods "
        Public Overridable Overloads Function GetList() As List(Of PayScreenFields)
            ' Forwards this instance's DataEngine to the shared overload.
            Return GetList(DataEngine)
        End Function

        Public Overloads Shared Function GetList(ByVal engine As DBEngine) As List(Of PayScreenFields)
            ' Delegates to the base generic GetList typed to PayScreenFields, so each list item is
            ' of this class.
            Return BusinessBase.GetList(Of PayScreenFields)(engine)
        End Function
#End Region

#Region " Methods "
        Protected Overloads Sub AddDataFields()
            ' Every one of the 24 fields is added in declaration order. A field created in the
            ' constructor but left out here would not be in Fields.
            Me.Fields.Add(_Number)
            Me.Fields.Add(_Tipe)
            Me.Fields.Add(_Descr)
            Me.Fields.Add(_Editable)
            Me.Fields.Add(_NegBal)
            Me.Fields.Add(_PrintWage)
            Me.Fields.Add(_PrintNot0)
            Me.Fields.Add(_ClearPEnd)
            Me.Fields.Add(_ClearYEnd)
            Me.Fields.Add(_FormatHour)
            Me.Fields.Add(_Decimals)
            Me.Fields.Add(_Factor)
            Me.Fields.Add(_PercTaxable)
            Me.Fields.Add(_CalcSick)
            Me.Fields.Add(_InclBenefits)
            Me.Fields.Add(_FColor)
            Me.Fields.Add(_BColor)
            Me.Fields.Add(_SColor)
            Me.Fields.Add(_CalcLeavePeriods)
            Me.Fields.Add(_Changed)
            Me.Fields.Add(_FullHours)
            Me.Fields.Add(_Formula)
            Me.Fields.Add(_CalcUIF)
            Me.Fields.Add(_Equity)
        End Sub

        Protected Overloads Sub AddDataFieldRules()
            ' Skips building when RulesManager already reports rules for Me, so the six rules are
            ' registered only when none exist.
            If BusinessBase.RulesManager.HasRulesFor(Me) Then Return

            Dim rules As New List(Of DD.Business.Rules.Rule)()
            ' Only the six String fields get a TextRule. For example, a 26-character Descr is
            ' outside 0 to 25, while Boolean, Short and Integer values are not length-checked.
            rules.Add(New DD.Business.Rules.TextRule(_Descr, 0, 25, "Descr must be between 0 and 25 characters in length."))
            rules.Add(New DD.Business.Rules.TextRule(_PrintNot0, 0, 4, "PrintNot0 must be between 0 and 4 characters in length."))
            rules.Add(New DD.Business.Rules.TextRule(_Decimals, 0, 1, "Decimals must be between 0 and 1 characters in length."))
            rules.Add(New DD.Business.Rules.TextRule(_Factor, 0, 10, "Factor must be between 0 and 10 characters in length."))
            rules.Add(New DD.Business.Rules.TextRule(_PercTaxable, 0, 10, "PercTaxable must be between 0 and 10 characters in length."))
            rules.Add(New DD.Business.Rules.TextRule(_Formula, 0, 65535, "Formula must be between 0 and 65535 characters in length."))
            BusinessBase.RulesManager.Add(Me, rules)
        End Sub
#End Region

    End Class
End Namespace
