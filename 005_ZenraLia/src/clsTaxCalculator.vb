''' <summary>
''' Stores an amount, FPA and several percentages, from which CalculateTaxes derives the MTPY,
''' stamp, OGA, IKA and tax amounts and the payable figure, each rounded to two decimals. The
''' constructor and SetValues only store inputs, so every amount property reads zero or stale
''' results until CalculateTaxes is called after them.
''' </summary>
Public Class clsTaxCalculator
    Private mAmount As Decimal
    Private mFPA As Decimal
    Private mTaxPercent As Decimal
    Private mMTPYPercent As Decimal
    Private mMTPYStampPercent As Decimal
    Private mMTPYOGAPercent As Decimal
    Private mIKAEmployerPercent As Decimal
    Private mIKAEmployeePercent As Decimal
    Private mPayable As Decimal
    Private mTaxAmount As Decimal
    Private mMTPYAmount As Decimal
    Private mMTPYStampAmount As Decimal
    Private mMTPYOGAAmount As Decimal
    Private mIKAEmployerAmount As Decimal
    Private mIKAEmployeeAmount As Decimal
    Private mMTPYTotal As Decimal

    Public Sub New(ByVal Amount As Decimal, ByVal FPA As Decimal, ByVal TaxPercent As Decimal, ByVal MTPYPercent As Decimal, ByVal IKAEmployerPercent As Decimal, ByVal IKAEmployeePercent As Decimal)
        mAmount = Amount
        mFPA = FPA
        mTaxPercent = TaxPercent
        mMTPYPercent = MTPYPercent
        mIKAEmployerPercent = IKAEmployerPercent
        mIKAEmployeePercent = IKAEmployeePercent

    End Sub
    Public Sub SetValues(ByVal Amount As Decimal, ByVal FPA As Decimal, ByVal TaxPercent As Decimal, ByVal MTPYPercent As Decimal, ByVal IKAEmployerPercent As Decimal, ByVal IKAEmployeePercent As Decimal)
        mAmount = Amount
        mFPA = FPA
        mTaxPercent = TaxPercent
        mMTPYPercent = MTPYPercent
        mIKAEmployerPercent = IKAEmployerPercent
        mIKAEmployeePercent = IKAEmployeePercent

    End Sub
    Public ReadOnly Property Payable() As Decimal
        Get
            Return mPayable
        End Get
    End Property
    Public ReadOnly Property TaxAmount() As Decimal
        Get
            Return mTaxAmount
        End Get
    End Property

    Public ReadOnly Property MTPYStampPercent() As Decimal
        Get
            Return mMTPYStampPercent
        End Get
    End Property
    Public ReadOnly Property MTPYOGAPercent() As Decimal
        Get
            Return mMTPYOGAPercent
        End Get
    End Property

    Public ReadOnly Property MTPYAmount() As Decimal
        Get
            Return mMTPYAmount
        End Get
    End Property
    Public ReadOnly Property MTPYStampAmount() As Decimal
        Get
            Return mMTPYStampAmount
        End Get
    End Property
    Public ReadOnly Property MTPYOGAAmount() As Decimal
        Get
            Return mMTPYOGAAmount
        End Get
    End Property
    Public ReadOnly Property IKAEmployerAmount() As Decimal
        Get
            Return mIKAEmployerAmount
        End Get
    End Property
    Public ReadOnly Property IKAEmployeeAmount() As Decimal
        Get
            Return mIKAEmployeeAmount
        End Get
    End Property
    Public ReadOnly Property MTPYTotal() As Decimal
        Get
            Return mMTPYTotal
        End Get
    End Property


    Public Sub CalculateTaxes()
        Dim MTPYPoints As Integer
        Dim AmountMinusFPA As Decimal = 0
        Dim RemainAmount As Decimal = 0
        ' The stamp and OGA percentages are not inputs: they come from the first true entry of
        ' MTPYVisibles, using the same index into MTPYStampPercents and MTPYOGAPercents; with no
        ' true entry they keep their previous values, zero on a fresh object.
        For MTPYPoints = 0 To MTPYVisibles.Count - 1
            If MTPYVisibles(MTPYPoints) Then
                mMTPYStampPercent = MTPYStampPercents(MTPYPoints)
                mMTPYOGAPercent = MTPYOGAPercents(MTPYPoints)
                Exit For
            End If
        Next
        AmountMinusFPA = mAmount - mFPA
        ' Each amount is rounded to two decimals by formatting and parsing back, and the stamp
        ' amount builds on MTPY while OGA builds on the stamp amount.
        mMTPYAmount = CDec(((AmountMinusFPA * mMTPYPercent) / 100).ToString("0.00"))
        mMTPYStampAmount = CDec(((mMTPYAmount * mMTPYStampPercent) / 100).ToString("0.00"))
        mMTPYOGAAmount = CDec(((mMTPYStampAmount * mMTPYOGAPercent) / 100).ToString("0.00"))
        mMTPYTotal = mMTPYAmount + mMTPYStampAmount + mMTPYOGAAmount
        ' IKA and tax are charged on what remains after FPA and the MTPY total are removed.
        RemainAmount = AmountMinusFPA - mMTPYTotal
        mIKAEmployeeAmount = CDec(((RemainAmount * mIKAEmployeePercent) / 100).ToString("0.00"))
        mIKAEmployerAmount = CDec(((RemainAmount * mIKAEmployerPercent) / 100).ToString("0.00"))

        mTaxAmount = CDec(((RemainAmount * mTaxPercent) / 100).ToString("0.00"))
        ' Example: Amount 1000, FPA 200, MTPY 4%, stamp 3%, OGA 20%, IKA employee 15%, employer
        ' 25%, tax 20% gives MTPY 32.00, stamp 0.96, OGA 0.19, total 33.15, remainder 766.85,
        ' employee 115.03, employer 191.71, tax 153.37 and Payable 1000 - 301.55 = 698.45; the
        ' employer share is not deducted and FPA stays in.
        mPayable = mAmount - (TaxAmount + mMTPYTotal + IKAEmployeeAmount)

    End Sub
End Class
