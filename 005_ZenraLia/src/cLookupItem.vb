''' <summary>
''' List view row for a lookup value. The row constructor puts the row's ID in Tag and its Title in
''' Text, then reads the usage count and three flags to decide the lock state. Setting InPriceLists
''' also recolours the item: black for zero and maroon for any other value.
''' </summary>
Public Class cLookupItem
    Inherits ListViewItem

    Public mUsed As Integer = 0
    Public mInPriceList As Integer
    Public mIsForAPD As Boolean
    Public mIsForCashier As Boolean
    Public mIsForFirstBudget As Boolean
    Public Locked As Boolean

    Public Sub New()
        MyBase.New()

    End Sub
    Public Sub New(ByVal dRow As DataRow)
        MyBase.New()
        Me.Tag = dRow("ID")
        Me.Text = dRow("Title")
        ' Assigns the field directly, so the constructor leaves the fore colour untouched; only
        ' the InPriceLists setter changes it.
        Me.mInPriceList = 0
        Me.Used = dRow("Used")
        Me.IsForAPD = dRow("isForAPD")
        Me.mIsForCashier = dRow("isForCashier")
        Me.mIsForFirstBudget = dRow("isForFirstBudget")
        ' Locked with image 1 if any flag is set or Used is above zero: Used 0 with only isForAPD
        ' set still locks, while Used 0 with all flags false gives image -1 and no lock. This
        ' check runs once, so changing Used or a flag later does not update Locked or ImageIndex.
        If Me.IsForCashier Or Me.IsForAPD Or Me.IsForFirstBudget Or Me.Used > 0 Then
            Me.ImageIndex = 1
            Me.Locked = True
        Else
            Me.ImageIndex = -1
            Me.Locked = False
        End If


    End Sub

    Public Property IsForFirstBudget() As Boolean
        Get
            Return mIsForFirstBudget
        End Get
        Set(ByVal value As Boolean)
            mIsForFirstBudget = value
        End Set
    End Property

    Public Property IsForCashier() As Boolean
        Get
            Return mIsForCashier
        End Get
        Set(ByVal value As Boolean)
            mIsForCashier = value
        End Set
    End Property


    Public Property IsForAPD() As Boolean
        Get
            Return mIsForAPD
        End Get
        Set(ByVal value As Boolean)
            mIsForAPD = value
        End Set
    End Property

    Public Property Used() As Integer
        Get
            Return mUsed
        End Get
        Set(ByVal value As Integer)
            mUsed = value
        End Set
    End Property

    Public Property InPriceLists() As Integer
        Get
            Return mInPriceList
        End Get
        Set(ByVal value As Integer)
            mInPriceList = value
            If mInPriceList = 0 Then
                Me.ForeColor = Color.Black
            Else
                Me.ForeColor = Color.Maroon
            End If
        End Set
    End Property
End Class
