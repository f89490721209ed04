' Lets the user pick a database template and enter an organisation's title, address, AFM and DOY,
' then passes them to fClientsList.CreateClient. The template list merges built-in templates from
' clsDocuments.DBTemplates with user templates from the tblTemplates table of DataTemplates. The
' current selection is kept in SelTemplate and decides whether Save and Preview are enabled. On
' load the list is configured and then filled, and on closing the shared fNewDatabase reference is
' cleared.
Imports DocRes.clsDocuments
Imports DocRes
Imports Globals
Imports ImageRes.clsImages

Public Class frmNewDatabase

    ''' <summary>
    ''' Filled in LoadTemplates and read again by GetDocumentURL, so preview lookups depend on
    ''' LoadTemplates having run.
    ''' </summary>
    Private DatabaseTemplates As clsDocuments
    ''' <summary>
    ''' The single selected row, or Nothing when no row is selected; Save passes the whole item on.
    ''' </summary>
    Private SelTemplate As ListViewItem
    Private TLP As New ToolTip

    Private Sub frmNewDatabase_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fNewDatabase = Nothing
    End Sub

    Private Sub frmNewDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Δημιουργία νέου αρχείου δεδομένων"

        ' Only SelectedIndexChanged enables these buttons again, once exactly one row is selected.
        btnSave.Enabled = False
        btnPreview.Enabled = False
        btnPreview.Image = ViewDocument
        TLP.SetToolTip(btnPreview, "Προεπισκόπηση σχεδίου προϋπολογισμού")

        ' Init must run first because it adds the two columns that each item's text and first
        ' subitem fill.
        Init()
        LoadTemplates()
    End Sub

    Private Sub Init()
        lstTemplates.View = View.Details
        lstTemplates.FullRowSelect = True
        lstTemplates.GridLines = True
        lstTemplates.HideSelection = False
        lstTemplates.MultiSelect = False

        lstTemplates.Columns.Add("Υπόδειγμα", 240, HorizontalAlignment.Left)
        lstTemplates.Columns.Add("Περιγραφή", 250, HorizontalAlignment.Left)

        SelTemplate = Nothing
    End Sub

    Private Sub LoadTemplates()
        Dim R As DataRow = Nothing
        Dim LV As ListViewItem = Nothing

        ' Exc is a shared message variable, reset here so that only an exception from this run is
        ' logged and shown.
        Exc = ""
        Try

            lstTemplates.Items.Clear()

            DatabaseTemplates = New clsDocuments
            ' On built-in rows, Tag holds the resource name and SubItems(1).Tag is True; on user
            ' rows below, Tag holds the file name and the flag is False.
            For Each dtMP As clsDocument In DatabaseTemplates.DBTemplates
                LV = lstTemplates.Items.Add("[jalsaren.gr] " & dtMP.Title)
                LV.SubItems.Add(dtMP.Description)
                LV.Tag = dtMP.ResourceName
                LV.SubItems(1).Tag = True
            Next

            ' The empty filter selects every user template, sorted by Title ascending.
            For Each R In DataTemplates.Tables("tblTemplates").Select("", "Title ASC")
                LV = lstTemplates.Items.Add("[Υπόδειγμα χρήστη] " & R.Item("Title"))
                LV.SubItems.Add(R.Item("Description"))
                LV.Tag = R.Item("FileName")
                LV.SubItems(1).Tag = False
            Next

        Catch ex As Exception
            Exc = ex.Message()
        End Try

        If Exc.Length > 0 Then
            LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Runs every check instead of stopping at the first failure, so an empty title plus an invalid
    ''' AFM gives two lines under one heading. Returns False after showing that message.
    ''' </summary>
    Private Function FieldsValid()
        Dim ret As Boolean = True
        Dim _msg As String = ""

        If Trim(txtTitle.Text).Length = 0 Then
            ret = False
            _msg += "Ο τίτλος του οργανισμού είναι κενός." & vbCrLf
        End If

        If Trim(txtAddress.Text).Length = 0 Then
            ret = False
            _msg += "Η διεύθυνση του οργανισμού είναι κενή." & vbCrLf
        End If

        If Trim(txtAFM.Text).Length = 0 Then
            ret = False
            _msg += "Το Α.Φ.Μ. του οργανισμού είναι κενό." & vbCrLf
        Else
            If Not CheckAFM(Trim(txtAFM.Text)) Then
                ret = False
                _msg += "Το Α.Φ.Μ. του οργανισμού δεν είναι έγκυρο." & vbCrLf
            Else
                ' Single quotes are doubled so the AFM cannot break the filter expression; an
                ' existing client with the same AFM blocks creation.
                If ClientsList.Tables("tblClients").Select("AFM='" & Replace(Trim(txtAFM.Text), "'", "''") & "'").Length > 0 Then
                    ret = False
                    _msg += "Το Α.Φ.Μ. υπάρχει ήδη στον κατάλογο." & vbCrLf
                End If
            End If
        End If

        If Trim(txtDOY.Text).Length = 0 Then
            ret = False
            _msg += "Η Δ.Ο.Υ. του οργανισμού είναι κενή." & vbCrLf
        End If

        If Not ret Then
            _msg = "Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & _msg
            MsgBox(_msg, MsgBoxStyle.Exclamation, MSGActCancel)
        End If

        Return ret
    End Function

    Private Sub Save()
        ' The zip library must be present in AppDataPath; if it is missing, the form returns
        ' before any field is validated.
        If Not System.IO.File.Exists(clsSettings.AppDataPath & "\Ionic.Zip.dll") Then
            MsgBox("Δεν βρέθηκε ένα η περισσότερα από τα απαραίτητα συστατικά του προγράμματος. Παρακαλούμε να κάνετε έλεγχο για νέες εκδόσεις, για να αποκτήσετε την πιο πρόσφατη έκδοση.", MsgBoxStyle.Exclamation, "ΣΦΑΛΜΑ!")
            Return
        End If

        If Not FieldsValid() Then Return

        Dim T As String = "", AFM As String = "", DOY As String = "", ADR As String = ""
        T = Trim(txtTitle.Text) : AFM = Trim(txtAFM.Text) : DOY = Trim(txtDOY.Text) : ADR = Trim(txtAddress.Text)
        T = Trim(T) : DOY = Trim(DOY)

        ' Passes the ListViewItem itself, so its Tag and the built-in flag in SubItems(1).Tag
        ' travel with it.
        fClientsList.CreateClient(T, AFM, DOY, ADR, SelTemplate)
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save()
    End Sub

    ''' <summary>
    ''' Returns an empty string for "dbdefault" and for any name that matches no built-in template,
    ''' such as a user template's file name; an empty result keeps Preview disabled.
    ''' </summary>
    Private Function GetDocumentURL(ByVal ResourceName As String) As String
        Dim Url As String = ""

        If Not ResourceName.Equals("dbdefault") Then
            For Each dtMP As clsDocument In DatabaseTemplates.DBTemplates
                If dtMP.ResourceName.Equals(ResourceName) Then
                    Url = dtMP.DocumentURL
                    Exit For
                End If
            Next
        End If

        Return Url
    End Function

    Private Sub lstTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTemplates.SelectedIndexChanged
        Dim URL As String = ""

        If lstTemplates.SelectedItems.Count = 1 Then
            SelTemplate = lstTemplates.SelectedItems(0)
            btnSave.Enabled = True

            ' The Tag is a resource name for built-in rows and a file name for user rows.
            URL = GetDocumentURL(CType(SelTemplate.Tag, String))
            btnPreview.Tag = URL
            btnPreview.Enabled = Trim(URL).Length > 0
        Else
            SelTemplate = Nothing
            btnSave.Enabled = False

            btnPreview.Enabled = False
            btnPreview.Tag = ""
        End If
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        If Not btnPreview.Tag Is Nothing Then
            ' The Tag is "" after deselection, so only a non-empty URL is handed to Process.Start.
            If CType(btnPreview.Tag, String).Length > 0 Then
                Dim c As New Process

                c.Start(btnPreview.Tag)

                c = Nothing
            End If
        End If
    End Sub
End Class
