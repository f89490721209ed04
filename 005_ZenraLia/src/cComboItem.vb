''' <summary>
''' Ενδείκνυται να είναι μια βασική κλάση με όλες τις απαραίτητες
''' ιδιότητες για την μετατροπή δεδομένων από την SQL server σε κάτι άλλο
''' </summary>
Public Class cComboItem

    ''' <summary>
    ''' ID starts at 0 and Text as empty. Title and Amount keep their defaults unless the label
    ''' constructor sets them.
    ''' </summary>
    Private cID As Integer = 0
    Private mText As String = ""
    Private mTag As Object
    Private mTitle As String
    Private mAmount As Decimal
    Private mShowList As Boolean
    Private mShowCustomer As Boolean
    Private mIsActive As Boolean
    Private mIsClosed As Boolean
    Private mIsCumulator As Boolean
    Private mIsModification As Boolean
    Private mListType As ListTypes

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Label becomes the displayed text and Value becomes the ID. Amount is reset to 0 and Title to
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal Label As String, ByVal Value As Integer)
        MyClass.New()
        cID = Value
        mText = Label
        mAmount = 0
        mTitle = ""
    End Sub
    ''' <summary>
    ''' Only the ID and Title columns are read. Title goes into Text, not into the Title property,
    ''' which stays Nothing.
    ''' </summary>
    Public Sub New(ByVal dRow As DataRow)
        MyClass.New()
        Me.cID = dRow("ID")
        mText = dRow("Title")
    End Sub
    ''' <summary>
    ''' Σημαινει ότι είναι εντολή ΤΡΟΠΟΠΟΙΗΣΗΣ
    ''' και γι' αυτό δεν θα πρέπει να έχει δυνατότητα 
    ''' τροποίησης από τον χρήστη
    ''' </summary>
    Public Property IsModification() As Boolean
        Get
            Return mIsModification
        End Get
        Set(ByVal value As Boolean)
            mIsModification = value
        End Set
    End Property
    ''' <summary>
    ''' Σε περίπτωση ΑΝ έχει ενεργοποιηθει ο σαρωτής barcode
    ''' τότε το επιλέξιμο item είναι ο ομαδοποιητής ΤΡΟΠΟΠΟΙΗΣΗ
    ''' </summary>
    Public Property IsCumulator() As Boolean
        Get
            Return mIsCumulator
        End Get
        Set(ByVal value As Boolean)
            mIsCumulator = value
        End Set
    End Property
    ''' <summary>
    ''' Ο ομαδοποιητής έχει κλείσει και επομένως
    ''' δεν θα πρέπει να εισαχθεί νέα εντολής 
    ''' στο ε'δαφος του.
    ''' </summary>
    Public Property IsClosed() As Boolean
        Get
            Return mIsClosed
        End Get
        Set(ByVal value As Boolean)
            mIsClosed = value
        End Set
    End Property
    ''' <summary>
    ''' Βηα να έχουμε εύκολη πρόσβαση στις διάφορες
    ''' επιλογές των Members-Friend
    ''' </summary>
    Public Enum ListTypes
        ''' <summary>
        ''' None is 0, so an item whose ListType was never set reads as None.
        ''' </summary>
        None = 0
        Members = 1
        Friends = 2
    End Enum
    Public Property ListType() As ListTypes
        Get
            Return mListType
        End Get
        Set(ByVal value As ListTypes)
            mListType = value
        End Set
    End Property
    ''' <summary>
    ''' Το Active αφορά στα Comments
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            Return mIsActive
        End Get
        Set(ByVal value As Boolean)
            mIsActive = value
        End Set
    End Property

    Public Property ShowCustomer() As Boolean
        Get
            Return mShowCustomer
        End Get
        Set(ByVal value As Boolean)
            mShowCustomer = value
        End Set
    End Property

    Public Property ShowList() As Boolean
        Get
            Return mShowList
        End Get
        Set(ByVal value As Boolean)
            mShowList = value
        End Set
    End Property


    ''' <summary>
    ''' Tag is a free slot for caller data. Nothing in this class reads it.
    ''' </summary>
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal value As Decimal)
            mAmount = value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return mTitle
        End Get
        Set(ByVal value As String)
            mTitle = value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return cID
        End Get
        Set(ByVal value As Integer)
            cID = value
        End Set
    End Property
    ''' <summary>
    ''' List and combo boxes display an object through ToString, so the entry shows Text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mText
    End Function

End Class
