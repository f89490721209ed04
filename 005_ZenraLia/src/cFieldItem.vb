''' <summary>
''' Βοηθητική κλάση για τα πεδία της SQLserver
''' </summary>
Public Class cFieldItem

    Private mFieldName As String
    Private mLabel As String
    Private mSourceTable As String
    ''' <summary>
    ''' Set only by the row constructor or by the property setters; the other two constructors leave
    ''' them empty.
    ''' </summary>
    Private mIDField, mValuesField As String
    Private mDataType As String

    ''' <summary>
    ''' Μόνο εμφάνιση για την λίστα
    ''' </summary>
    Public Sub New(ByVal Label As String)
        ' Label-only item: every other string is set to empty rather than left as Nothing, so the
        ' properties never return Nothing for it.
        mLabel = Label
        mFieldName = ""
        mSourceTable = ""
        mIDField = ""
        mValuesField = ""
        mDataType = ""
    End Sub
    ''' <summary>
    ''' Plain field with no lookup source: the table, ID and values fields stay empty, and DataType
    ''' is taken as given rather than derived from the name.
    ''' </summary>
    Public Sub New(ByVal Label As String, ByVal FieldName As String, ByVal DataType As String)
        mLabel = Label
        mFieldName = FieldName
        mSourceTable = ""
        mIDField = ""
        mValuesField = ""
        mDataType = DataType

    End Sub
    ''' <summary>
    ''' Για το πεδίο lookup
    ''' </summary>
    Public Sub New(ByVal dRow As DataRow)
        ' Each of these five columns must exist in the row, or indexing the row by name fails
        ' before the item is built.
        mFieldName = dRow("FieldName")
        mLabel = dRow("Label")
        mSourceTable = dRow("SourceTable")
        mIDField = dRow("IDField")
        mValuesField = dRow("ValuesField")
        ' The type is the first three characters of the field name, so a name like "decAmount"
        ' gives "dec". A field name shorter than three characters makes Substring throw.
        mDataType = CStr(dRow("FieldName")).Substring(0, 3) '"str" ή "dec"
    End Sub
    ''' <summary>
    ''' List and combo controls display this label, because they show an object's ToString by
    ''' default.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.mLabel
    End Function
    Public Property DataType() As String
        Get
            Return mDataType
        End Get
        Set(ByVal value As String)
            mDataType = value
        End Set
    End Property
    ''' <summary>
    ''' Text reads and writes the same label that ToString returns, not the field name.
    ''' </summary>
    Public Property Text() As String
        Get
            Return mLabel
        End Get
        Set(ByVal value As String)
            mLabel = value
        End Set
    End Property
    Public Property FieldName() As String
        Get
            Return mFieldName
        End Get
        Set(ByVal value As String)
            mFieldName = value
        End Set
    End Property

    Public Property SourceTable() As String
        Get
            Return mSourceTable
        End Get
        Set(ByVal value As String)
            mSourceTable = value
        End Set
    End Property

    Public Property IDField() As String
        Get
            Return mIDField
        End Get
        Set(ByVal value As String)
            mIDField = value
        End Set
    End Property

    Public Property ValuesField() As String
        Get
            Return mValuesField
        End Get
        Set(ByVal value As String)
            mValuesField = value
        End Set
    End Property
End Class
