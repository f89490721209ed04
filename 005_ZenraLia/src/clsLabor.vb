''' <summary>
''' Is a tree node that stores a node kind, an id and several flags, and restyles itself whenever
''' the active or monitoring flag changes. Labor nodes are drawn bold and budget-code nodes regular;
''' active nodes are dark green when monitored and black otherwise, and inactive nodes are gray. The
''' IsActive and ToMonitor setters each recompute the colour from both flags, so those two can be
''' set in either order. The font, however, is chosen from NodeType at the moment IsActive is set,
''' so NodeType must be assigned first.
''' </summary>
Public Class clsLabor
    Inherits TreeNode

    Private mNodeType As NodeTypes
    Private mIdDrawingBudget As Integer

    Private mIsActive As Boolean
    Private mToMonitor As Boolean
    Private mUploaded As Boolean
    Private mIsOutcome As Boolean
    Public Enum NodeTypes
        Labor
        BudgetCode
    End Enum

    Public Property Uploaded() As Boolean
        Get
            Return mUploaded
        End Get
        Set(ByVal value As Boolean)
            mUploaded = value
        End Set
    End Property

    Public Property NodeType() As NodeTypes
        Get
            Return mNodeType
        End Get
        Set(ByVal value As NodeTypes)
            mNodeType = value
        End Set
    End Property

    Public Property IdDrawingBudget() As Integer
        Get
            Return mIdDrawingBudget
        End Get
        Set(ByVal value As Integer)
            mIdDrawingBudget = value
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            Return mIsActive
        End Get
        Set(ByVal value As Boolean)
            mIsActive = value
            ' Each branch builds a new 8-point font; Text is reassigned to itself after NodeFont
            ' changes so the tree view lays the label out again with the new font.
            Dim fs As FontStyle
            fs = Nothing
            If Me.mIsActive Then
                If Me.mNodeType = NodeTypes.Labor Then
                    fs = FontStyle.Regular Or FontStyle.Bold
                    MyBase.NodeFont = New Font("Microsoft Sans Serif", 8, fs)
                    MyBase.Text = MyBase.Text
                Else
                    fs = FontStyle.Regular
                    MyBase.NodeFont = New Font("Microsoft Sans Serif", 8, fs)
                    MyBase.Text = MyBase.Text
                End If
                If Me.mToMonitor Then
                    MyBase.ForeColor = Color.DarkGreen
                Else
                    MyBase.ForeColor = Color.Black
                End If
            Else
                If Me.mNodeType = NodeTypes.Labor Then
                    MyBase.ForeColor = Color.Gray
                    fs = FontStyle.Regular Or FontStyle.Bold
                    MyBase.NodeFont = New Font("Microsoft Sans Serif", 8, fs)
                    MyBase.Text = MyBase.Text
                Else
                    MyBase.ForeColor = Color.Gray
                    fs = FontStyle.Regular
                    MyBase.NodeFont = New Font("Microsoft Sans Serif", 8, fs)
                    MyBase.Text = MyBase.Text
                End If

            End If
        End Set
    End Property

    Public Property IsOutcome() As Boolean
        Get
            Return mIsOutcome
        End Get
        Set(ByVal value As Boolean)
            mIsOutcome = value
        End Set
    End Property

    Public Property ToMonitor() As Boolean
        Get
            Return mToMonitor
        End Get
        Set(ByVal value As Boolean)
            mToMonitor = value
            ' Changing ToMonitor leaves the font alone and only updates the colour; inactive nodes
            ' stay gray whatever this flag is.
            If mIsActive Then
                If mToMonitor Then
                    MyBase.ForeColor = Color.DarkGreen
                Else
                    MyBase.ForeColor = Color.Black
                End If
            Else
                MyBase.ForeColor = Color.Gray
            End If

        End Set
    End Property
End Class
