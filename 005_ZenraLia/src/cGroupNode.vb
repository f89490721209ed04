''' <summary>
''' Tree node whose constructor sets the shown text, stores the ID in Tag and fixes the group,
''' editable, outcome-group and code flags, which are read-only afterwards. IdDrawingBudget is the
''' only value that can change later; the constructor never sets it, so it stays 0 until assigned.
''' IsOutcomeGroup is declared without a type, so it returns an Object holding the Boolean.
''' </summary>
Public Class cGroupNode
    Inherits TreeNode

    Private mIsGroup As Boolean
    Private mIsEditable As Boolean 'Για να γνωρίζουμε αν είναι η verbatim περιγραφή
    Private mIsOutcomeGroup As Boolean
    Private mIsCode As Boolean

    Private mIdDrawingBudget As Integer

    Public Sub New(ByVal Text As String, ByVal ID As Integer, ByVal IsGroup As Boolean, _
                   Optional ByVal IsEditable As Boolean = False, Optional ByVal IsOutcomeGroup As Boolean = False, _
                    Optional ByVal IsCode As Boolean = False)
        MyBase.New()
        Me.Text = Text
        Me.Tag = ID
        mIsGroup = IsGroup
        mIsEditable = IsEditable
        mIsOutcomeGroup = IsOutcomeGroup
        mIsCode = IsCode

    End Sub
    Public Property IdDrawingBudget() As Integer
        Get
            Return mIdDrawingBudget
        End Get
        Set(ByVal value As Integer)
            mIdDrawingBudget = value
        End Set
    End Property

    Public ReadOnly Property IsGroup() As Boolean
        Get
            Return mIsGroup
        End Get
    End Property

    Public ReadOnly Property IsEditable() As Boolean
        Get
            Return mIsEditable
        End Get
    End Property
    Public ReadOnly Property IsOutcomeGroup()
        Get
            Return mIsOutcomeGroup
        End Get
    End Property
    Public ReadOnly Property IsCode() As Boolean
        Get
            Return mIsCode
        End Get
    End Property

End Class
