Imports VB = Microsoft.VisualBasic

Public Class frmMemberPriceSttings
    Private mPriceItem As clsPriceItem  'khryssei thn timh pou epilejthke ws dynamikh
    Private mIdMember As Integer   'fernei to mel
    Private mIsForMember As Boolean    'Gia to mel h gia thn epixeirish
    Private ForceToSet As Boolean

    Public Sub New(ByVal PriceItem As clsPriceItem, ByVal IdMember As Integer, ByVal IsForMember As Boolean)

        mPriceItem = PriceItem
        mIdMember = IdMember
        mIsForMember = IsForMember
        InitializeComponent()
    End Sub

    Private Sub frmMemberPriceSttings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fMemberPriceSttings = Nothing
    End Sub

    Private Sub frmMemberPriceSttings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Ρυθμίσεις έναρξης και λήξης εισφοράς"
        lblHint.Text = "Εδώ έχετε τη δυνατότητα να ρυθμίσετε την ημερομηνία έναρξης και λήξης εφαρμογής της εισφοράς. Η έναρξη και η λήξη θα πρέπει να βρίσκονται εντός των χρονικών ορίων που ορίζεται στον τιμοκατάλογο εισφορών."
        ForceToSet = False
        LoadSettings()
    End Sub

    Private Sub LoadSettings()
        If Not mPriceItem.DateStart Is Nothing Then
            'eic exei prhgoumeno timh shmeneis thn dikia ths
            Me.DateStart.Value = mPriceItem.DateStart
        Else
            'alliws thn arxikh apo ton timokatalogo
            Me.DateStart.Value = mPriceItem.OriginalDateStart
        End If
        If Not mPriceItem.DateEnd Is Nothing Then
            'an exei shmanti hmer.lhjhs thn deixnw
            Me.DateEnd.Value = mPriceItem.DateEnd
        Else
            'eic den exei prhg timh tote an exei arxikh hmer.lhjhs deixnw (an to elegxw)
            If Not mPriceItem.OriginalDateEnd Is Nothing Then
                'shmenei oti mia iparxei mhpws uparxei kapoio pio periorismeno eyros?
                Me.DateEnd.Value = mPriceItem.OriginalDateEnd
                ' Checked so that the price list's end date is kept on acceptance.
                Me.DateEnd.Checked = True
            Else
                'Alliws temporary thn pernw thn twrinh
                Me.DateEnd.Value = Date.Now.ToString(myMod.FormatDateSimple)
                ' Today's date is only a placeholder; leaving the box unchecked means no end date
                ' is written on acceptance.
                Me.DateEnd.Checked = False
            End If
        End If
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        If MsgBox("Η ενέργεια αυτή θα θέσει ως ημερομηνία έναρξης και λήξης " & _
                  "τις ημερομηνίες που ορίστηκαν στον τιμοκατάλογο εισφορών." & vbCrLf & _
                  MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ' Suspends the clamping in the ValueChanged handlers so the price list's dates can be
            ' set even when they lie outside the item's own range.
            ForceToSet = True
            Me.DateStart.Value = mPriceItem.OriginalDateStart
            If Not mPriceItem.OriginalDateEnd Is Nothing Then
                Me.DateEnd.Value = mPriceItem.OriginalDateEnd
                Me.DateEnd.Checked = True
            Else
                'Alliws temporary thn pernw thn twrinh
                Me.DateEnd.Value = Date.Now.ToString(myMod.FormatDateSimple)
                Me.DateEnd.Checked = False
            End If
        End If
        ' Cleared whether or not the reset was confirmed, so the limits apply again to any later
        ' edit.
        ForceToSet = False
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        'Αποδοχή και χρήση για τα υπόλοιπα στοιχεία

        mPriceItem.DateStart = Me.DateStart.Value.ToString(myMod.FormatDateSimple)
        ' The start picker has no checkbox, so a start date is always written back.
        mPriceItem.SubItems(3).Text = Me.DateStart.Value.ToString(myMod.FormatDateSimple)

        ' With the box unchecked, the item's existing end date and its column text stay as they
        ' were.
        If Me.DateEnd.Checked = True Then
            mPriceItem.DateEnd = Me.DateEnd.Value.ToString(myMod.FormatDateSimple)
            mPriceItem.SubItems(4).Text = Me.DateEnd.Value.ToString(myMod.FormatDateSimple)
        End If

        Me.Close()

    End Sub

    Private Sub DateStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateStart.ValueChanged
        ' Without the reset flag, a start earlier than the item's stored start is pulled back to
        ' it.
        If ForceToSet Then Exit Sub
        If Me.DateStart.Value < mPriceItem.DateStart Then
            'Αν πέρασε, τότε φέρε την αρχική
            DateStart.Value = mPriceItem.DateStart
        End If
    End Sub

    Private Sub DateEnd_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateEnd.ValueChanged
        If ForceToSet Then Exit Sub
        ' The end is limited only when the item has its own end date; otherwise any end is
        ' allowed.
        If Not mPriceItem.DateEnd Is Nothing Then
            If Me.DateEnd.Value > mPriceItem.DateEnd Then
                'Αν πέρασε, τότε φέρε την αρχική
                DateEnd.Value = mPriceItem.DateEnd
            End If
        End If

    End Sub
End Class
