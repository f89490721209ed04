' Edits one supplier record in an MDI child form, either creating a new one or updating the one
' picked in a grid row. The constructor fills the category and company-type combos through
' GetLookupData. Load then either leaves a blank form or calls GetSupplier to read the row
' together with its usage count and APD totals. Save checks the fields with FieldsValid, asks for
' confirmation, runs the create or update stored procedure, then reloads the lookups and passes
' the returned id to other open forms. Each database method opens the shared connection and closes
' it in a Finally block before reporting any error.
#Region "Imports"
Imports System.Linq
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports VistaDB
Imports VistaDB.Provider
Imports Globals
#End Region
Public Class frmSupplier
#Region "Class Variables"
    ''' <summary>
    ''' Decides whether Save creates or updates. ClearFields sets it back to CreateNew, GetSupplier
    ''' sets Edit, and a successful create also switches it to Edit.
    ''' </summary>
    Private mFormState As FormStates
#End Region

#Region "Form Properties"
    ''' <summary>
    ''' Read-only outside the form, so other code can see the mode but only this form's own methods
    ''' change it.
    ''' </summary>
    Public ReadOnly Property FormState() As FormStates
        Get
            Return mFormState
        End Get
    End Property
#End Region

#Region "Class Data Structures"
    ''' <summary>
    ''' The row read by GetSupplier. UpdateCategories uses it to reselect the stored category, and
    ''' ClearFields sets it to Nothing so a blank form keeps the blank category.
    ''' </summary>
    Private Supplier As DataRow
    ''' <summary>
    ''' The grid row the form was opened for. Its idSupplier cell gives the id used in GetSupplier's
    ''' query.
    ''' </summary>
    Private mSelSupplier As DataGridViewRow
    ' The id Save updates: the loaded row's, or the one a create just returned.
    Private mIdSupplier As Integer
#End Region

#Region "Class Constructors"
    ''' <summary>
    ''' The combos are filled here, before Load runs, so that GetSupplier can find and select the
    ''' stored category among the loaded items.
    ''' </summary>
    Sub New(ByVal FormSate As FormStates, Optional ByVal SelSupplier As DataGridViewRow = Nothing)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mSelSupplier = SelSupplier
        mFormState = FormSate
        Call GetLookupData()
    End Sub
#End Region

#Region "Form Event Handlers"
    ''' <summary>
    ''' Marks this form as the active one before ButtonStates runs, presumably so the main toolbar
    ''' buttons match this form.
    ''' </summary>
    Private Sub frmSupplier_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ActivatedForm = Me
        ButtonStates()
    End Sub

    ''' <summary>
    ''' Removes the form under the same "fSupplier" key that Load registered it with, and clears the
    ''' global reference to it.
    ''' </summary>
    Private Sub frmSupplier_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call RemoveForm("fSupplier")
        Call Deactivating()
        fSupplier = Nothing
    End Sub

    ''' <summary>
    ''' The Ctrl+N and Ctrl+S shortcuts act only while the matching main-form button is enabled, so
    ''' they follow the same rules as the toolbar.
    ''' </summary>
    Private Sub frmSupplier_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.Control AndAlso e.KeyCode = Keys.N Then
            If fMain.btnNew.Enabled Then Call CreateNew()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            If fMain.btnSave.Enabled Then Call Save()
        End If
    End Sub

    ''' <summary>
    ''' An edit-mode form loads its data here. A new-record form keeps the blank combo items from
    ''' GetLookupData and has Delete disabled, because there is no record to delete yet.
    ''' </summary>
    Private Sub frmSupplier_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadedForms.Add(Me, "fSupplier")
        Me.MdiParent = fMain

        If mFormState = FormStates.CreateNew Then
            Me.Text = "Συναλλασσόμενος (νέα εγγραφή)"
            fMain.btnDelete.Enabled = False
        Else
            Me.Text = "Συναλλασσόμενος (επεξεργασία εγγραφής)"
            Call GetSupplier(mSelSupplier)
        End If
    End Sub

    ''' <summary>
    ''' Clears the grey hint only if the box still holds it, compared trimmed and
    ''' case-insensitively, so text the user typed is kept.
    ''' </summary>
    Private Sub txtWebSite_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWebSite.Enter
        If Trim(LCase(txtWebSite.Text)).Equals(LCase(WebSiteHint)) Then
            txtWebSite.Text = ""
            txtWebSite.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' An empty box gets the grey hint back. Text that equals the hint in any letter case is also
    ''' greyed, because validation and Save treat it as empty.
    ''' </summary>
    Private Sub txtWebSite_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWebSite.Leave
        If Trim(txtWebSite.Text).Length = 0 Then
            txtWebSite.Text = WebSiteHint
            txtWebSite.ForeColor = Color.Gray
        ElseIf Trim(LCase(txtWebSite.Text)).Equals(LCase(WebSiteHint)) Then
            txtWebSite.ForeColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' Same hint handling as the web site box, using EmailHint.
    ''' </summary>
    Private Sub txtEmail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Enter
        If Trim(LCase(txtEmail.Text)).Equals(LCase(EmailHint)) Then
            txtEmail.Text = ""
            txtEmail.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Restores the grey email hint when the box is left empty, and greys text that matches the
    ''' hint in another letter case.
    ''' </summary>
    Private Sub txtEmail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Leave
        If Trim(txtEmail.Text).Length = 0 Then
            txtEmail.Text = EmailHint
            txtEmail.ForeColor = Color.Gray
        ElseIf Trim(LCase(txtEmail.Text)).Equals(LCase(EmailHint)) Then
            txtEmail.ForeColor = Color.Gray
        End If
    End Sub
#End Region

#Region "Private Subs"
    ''' <summary>
    ''' Καθαρισμός πεδίων φόρμας
    ''' </summary>
    Private Sub ClearFields()
        ' Puts the form back into new-record mode without reopening it, so the next Save runs the
        ' create procedure.
        mFormState = FormStates.CreateNew
        Me.Text = "Συναλλασσόμενος (νέα εγγραφή)"
        ClearDataset()

        ' Index 0 is the blank item that GetLookupData and UpdateCategories insert first.
        cboCategory.SelectedIndex = 0
        cboCompanyType.SelectedIndex = 0
        txtTitle.Text = ""
        txtAddress.Text = ""
        txtAFM.Text = ""
        txtDOY.Text = ""
        txtFax.Text = ""
        txtMobile.Text = ""
        txtPhone.Text = ""
        txtRepresentative.Text = ""
        ' The hints go back in grey so the boxes look like the empty ones GetSupplier shows.
        txtEmail.Text = EmailHint
        txtWebSite.Text = WebSiteHint
        lblAPDServices.Text = ""
        lblAPDSales.Text = ""

        txtEmail.ForeColor = Color.Gray
        txtWebSite.ForeColor = Color.Gray

        chkIsActive.Checked = True
        ' Dropping both references keeps UpdateCategories from reselecting the previous supplier's
        ' category.
        mSelSupplier = Nothing
        Supplier = Nothing
    End Sub
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Έλεγχος ορθότητας στοιχείων
    ''' </summary>
    Private Function FieldsValid() As Boolean
        ' Runs every check before returning and collects one message line per failure, so the user
        ' sees all problems in a single box. For example, an empty title with AFM "12345" gives
        ' two lines.
        Dim ret As Boolean = True
        Dim msg As String = ""
        'Eπονυμία
        If Trim(txtTitle.Text).Length = 0 Then
            ret = False
            msg += "Η επωνυμία είναι κενή." & ControlChars.NewLine
        End If

        'Α.Φ.Μ.
        If Trim(txtAFM.Text).Length > 0 Then
            ' An AFM is optional. When one is given it must be exactly 9 characters after
            ' trimming, so "12345" is rejected here without calling CheckAFM.
            If Trim(txtAFM.Text).Length <> 9 Then
                ret = False
                msg += "Το Α.Φ.Μ. δεν είναι έγκυρο." & ControlChars.NewLine
            ElseIf Not Trim(txtAFM.Text).Equals("111111111") Then
                If Not CheckAFM(Trim(txtAFM.Text)) Then
                    ret = False
                    msg += "Το Α.Φ.Μ. δεν είναι έγκυρο." & ControlChars.NewLine
                ElseIf Trim(txtAFM.Text).Equals(Organization.AFM) Then
                    ret = False
                    msg += "Το Α.Φ.Μ. του συναλλασσόμενου είναι ίδιο με το Α.Φ.Μ. της ένωσης." & ControlChars.NewLine
                End If
            End If
        End If

        'Επάγγελμα
        If Trim(cboCategory.Text).Length = 0 Then
            ret = False
            msg += "Το επάγγελμα είναι κενό." & ControlChars.NewLine
        End If

        'Διεύθυνση
        If Trim(txtAddress.Text).Length = 0 Then
            ret = False
            msg += "Η διεύθυνση είναι κενή." & ControlChars.NewLine
        End If

        'Email
        If Trim(txtEmail.Text).Length > 0 AndAlso Not Trim(LCase(txtEmail.Text)).Equals(LCase(EmailHint)) AndAlso Not CheckEmailAddress(Trim(txtEmail.Text)) Then
            ret = False
            msg += "Το email δεν είναι έγκυρο." & ControlChars.NewLine

        End If

        'Web Site
        If Trim(txtWebSite.Text).Length > 0 AndAlso Not Trim(LCase(txtWebSite.Text)).Equals(LCase(WebSiteHint)) AndAlso Not CheckURL(Trim(txtWebSite.Text)) Then
            ret = False
            msg += "Το web site δεν είναι έγκυρο." & ControlChars.NewLine

        End If

        If Not ret Then MsgBox("Η ενέργεια ακυρώθηκε επειδή" & ControlChars.NewLine & msg, MsgBoxStyle.Exclamation, MSGActCancel)
        Return ret
    End Function
#End Region

#Region "Public Subs"
    ''' <summary>
    ''' Καταχώρηση νέου συναλλασσόμενου ή ενημέρωση στοιχείων υφιστάμενου
    ''' </summary>
    Public Sub Save()
        ' Validation and the Yes/No confirmation both come before any parameter is built, so a
        ' refusal leaves the database and the shared command untouched.
        If Not FieldsValid() Then Exit Sub
        If mFormState = FormStates.CreateNew Then
            If MsgBox("Πρόκειται να καταχωρήσετε έναν νέο συναλλασσόμενο." & ControlChars.NewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        Else
            If MsgBox("Πρόκειται να ενημερώσετε τα στοιχεία του επιλεγμένου συναλλασσόμενου." & ControlChars.NewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then Exit Sub
        End If

        ' New parameter objects are made on each call. Lengths follow the declared column sizes,
        ' for example 9 for the VarChar AFM.
        Dim paramCategory As New VistaDBParameter("@Category", VistaDBType.NVarChar, 100, 1)
        Dim paramTitle As New VistaDBParameter("@Title", VistaDBType.NVarChar, 100, 1)
        Dim paramAddress As New VistaDBParameter("@Address", VistaDBType.NVarChar, 150, 1)
        Dim paramAFM As New VistaDBParameter("@AFM", VistaDBType.VarChar, 9, 1)
        Dim paramDOY As New VistaDBParameter("@DOY", VistaDBType.NVarChar, 50, 1)
        Dim paramCompanyType As New VistaDBParameter("@CompanyType", VistaDBType.NVarChar, 50, 1)
        Dim paramRepresentative As New VistaDBParameter("@Representative", VistaDBType.NVarChar, 100, 1)
        Dim paramPhone As New VistaDBParameter("@Phone", VistaDBType.NVarChar, 50, 1)
        Dim paramFax As New VistaDBParameter("@Fax", VistaDBType.NVarChar, 50, 1)
        Dim paramMobile As New VistaDBParameter("@Mobile", VistaDBType.NVarChar, 50, 1)
        Dim paramEmail As New VistaDBParameter("@Email", VistaDBType.NVarChar, 100, 1)
        Dim paramWebSite As New VistaDBParameter("@WebSite", VistaDBType.NVarChar, 100, 1)
        Dim paramisActive As New VistaDBParameter("@isActive", VistaDBType.Bit, 1, 1)
        Dim paramIDSupplier As New VistaDBParameter("@idSupplier", VistaDBType.Int, 4, 1)
        Dim paramhasInvoices As New VistaDBParameter("@hasInvoices", VistaDBType.Bit, 1, 1)

        Dim ret As Integer = 0
        ' Exc is shared state. Clearing it first means a message left over from an earlier call
        ' cannot be taken as this call's failure.
        Exc = ""

        Try
            paramCategory.Value = Trim(cboCategory.Text)
            paramTitle.Value = Trim(txtTitle.Text)
            paramAddress.Value = Trim(txtAddress.Text)
            paramAFM.Value = Trim(txtAFM.Text)
            paramDOY.Value = Trim(txtDOY.Text)
            ' hasInvoices is always sent as 1, whatever the form shows. isActive comes from the
            ' check box converted by ToByte.
            paramisActive.Value = ToByte(chkIsActive.Checked)
            paramhasInvoices.Value = 1
            paramCompanyType.Value = Trim(cboCompanyType.Text)
            paramRepresentative.Value = Trim(txtRepresentative.Text)
            paramPhone.Value = Trim(txtPhone.Text)
            paramFax.Value = Trim(txtFax.Text)
            paramMobile.Value = Trim(txtMobile.Text)

            ' The hint text is stored as an empty string, which GetSupplier turns back into the
            ' hint when it loads the record.
            If Trim(LCase(txtEmail.Text)).Equals(LCase(EmailHint)) Then
                paramEmail.Value = ""
            Else
                paramEmail.Value = Trim(txtEmail.Text)
            End If

            If Trim(LCase(txtWebSite.Text)).Equals(LCase(WebSiteHint)) Then
                paramWebSite.Value = ""
            Else
                paramWebSite.Value = Trim(txtWebSite.Text)
            End If

            ' The create procedure gets no id, while the update one gets mIdSupplier first. The
            ' two arrays also list the parameters in different orders.
            If mFormState = FormStates.CreateNew Then
                cmdSP.CommandText = "usp_CreateSupplier"
                cmdSP.Parameters.AddRange(New VistaDBParameter() {paramCategory, paramTitle, paramAddress, paramAFM, paramDOY, paramisActive, paramhasInvoices, paramCompanyType, paramRepresentative, paramPhone, paramFax, paramMobile, paramEmail, paramWebSite})
            Else
                paramIDSupplier.Value = mIdSupplier
                cmdSP.CommandText = "usp_UpdateSupplier"
                cmdSP.Parameters.AddRange(New VistaDBParameter() {paramIDSupplier, paramCategory, paramTitle, paramAddress, paramAFM, paramCompanyType, paramRepresentative, paramPhone, paramFax, paramMobile, paramEmail, paramWebSite, paramDOY, paramisActive, paramhasInvoices})
            End If
            ' ExecuteScalar's first column is the outcome. A positive value is used as the
            ' supplier id, a negative one means the AFM already exists, and zero shows no message.
            Conn.Open()
            ret = CType(cmdSP.ExecuteScalar, Integer)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
            ' cmdSP is shared, so its parameters are cleared even on failure. Otherwise the next
            ' AddRange would add duplicates of the same names.
            cmdSP.Parameters.Clear()
        End Try

        ' A failure is logged and shown, and the form keeps its state, so the user can try Save
        ' again.
        If Exc.Length > 0 Then
            Call LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        ElseIf ret > 0 Then
            Dim strCategory As String = Trim(cboCategory.Text)
            Dim strCompanyType As String = Trim(cboCompanyType.Text)
            ' GetLookupData resets both combos to index 0, so the trimmed texts are saved first.
            ' This lets a newly typed category or company type appear in the reloaded lists.
            Call GetLookupData()
            cboCompanyType.Text = strCompanyType
            ' The category is found again by a case-insensitive text match. If nothing matches,
            ' the blank item stays selected.
            For Each Item As cComboItem In cboCategory.Items
                If LCase(Item.Text).Equals(LCase(strCategory)) Then
                    cboCategory.SelectedItem = Item
                    Exit For
                End If
            Next

            ' Each open form that picks suppliers is told about the id, and the suppliers list
            ' refreshes its categories. Forms that are not open are skipped.
            If Not fOutcome Is Nothing Then fOutcome.InitSupplier(ret)
            If Not fAPD Is Nothing Then fAPD.InitSupplier(ret)
            If Not fOutcomeTax Is Nothing Then fOutcomeTax.InitSupplier(ret)
            If Not fOutcomeTaxTemp Is Nothing Then fOutcomeTaxTemp.InitSupplier(ret)
            If Not fBill Is Nothing Then fBill.InitSupplier(ret)
            If Not fOutcomeIKA Is Nothing Then fOutcomeIKA.InitSupplier(ret)
            If Not fOutcomeMTPY Is Nothing Then fOutcomeMTPY.InitSupplier(ret)
            If Not fSuppliers Is Nothing Then fSuppliers.RefreshCategories()

            If mFormState = FormStates.CreateNew Then
                MsgBox("Η καταχώρηση νέου συναλλασσόμενου ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
                ' The new supplier stays in the editor, so the next Save updates it.
                mIdSupplier = ret
                mFormState = FormStates.Edit
                Me.Text = "Συναλλασσόμενος (επεξεργασία εγγραφής)"
            Else
                MsgBox("Η ενημέρωση στοιχείων του επιλεγμένου συναλλασσόμενου ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
            End If
        ElseIf ret < 0 Then
            ' This path is reached only when the procedure returned a negative value. The form
            ' keeps its mode and data, so the user can correct the AFM and try again.
            MsgBox("Η καταχώρηση ακυρώθηκε επειδή το Α.Φ.Μ. που πληκτρολογήσατε έχει ήδη καταχωρηθεί!", MsgBoxStyle.Exclamation, MSGActCancel)
        End If
    End Sub

    ''' <summary>
    ''' Ενημέρωση κατηγοριών προμηθευτών
    ''' </summary>
    Public Sub UpdateCategories()
        ' Reloads only the category list, for example after categories change elsewhere. Unlike
        ' GetLookupData, it adds every row without filtering.
        Exc = ""

        Try
            ClearDataset()
            cboCategory.Items.Clear()
            cboCategory.Items.Add(New cComboItem("", 0))

            cmdTXT.CommandText = "SELECT ID,Title FROM LookupSupplierCategories ORDER BY Title"
            adGen.SelectCommand = cmdTXT
            Conn.Open()

            adGen.Fill(dsGen, "categories")

            For Each row As Object In dsGen.Tables("categories").Rows
                cboCategory.Items.Add(New cComboItem(row.Item("Title"), row.Item("ID")))
            Next

            ' With a supplier loaded, its stored idCategory is selected again. Otherwise the blank
            ' first item is selected.
            If Not Supplier Is Nothing Then
                SelectComboItem(cboCategory, Supplier("idCategory"))
            Else
                cboCategory.SelectedIndex = 0
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            Call LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Εισαγωγή νέας εγγραφής
    ''' </summary>
    Public Sub CreateNew()
        ClearFields()
    End Sub

    ''' <summary>
    ''' Επιλογή συγκεκριμένου τύπου στοιχείου σε ComboBox
    ''' </summary>
    Private Sub SelectComboItem(ByVal CBO As ComboBox, ByVal ID As Integer)
        ' Matches on the cComboItem ID rather than its text. If no item has that ID, the combo
        ' keeps its current selection.
        For Each Item As cComboItem In CBO.Items
            If Item.ID = ID Then
                CBO.SelectedItem = Item
                CBO.Text = Item.Text
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Λήψη στοιχείων συναλλασσόμενου
    ''' </summary>
    Public Sub GetSupplier(ByVal SelSupplier As DataGridViewRow)
        ' Can also be called from outside to switch an open form to another supplier. It resets
        ' the id, title, fields and mode from that row.
        Exc = ""

        Try
            Me.mSelSupplier = SelSupplier
            ' The id is taken from the grid cell before the query runs, so a later Save updates
            ' this supplier even if the read fails.
            mIdSupplier = CInt(Me.mSelSupplier.Cells("idSupplier").Value)
            Me.Text = "Συναλλασσόμενος (επεξεργασία εγγραφής)"
            ClearDataset()

            ' Used counts this supplier's rows in tblOutcomes. The two APD totals sum Amount for
            ' APDType 1 (services) and 2 (goods) in the organization's current budget, and ISNULL
            ' turns "no rows" into 0.
            cmdTXT.CommandText = "SELECT isActive,hasInvoices,idCategory,Title,[Address],AFM,DOY,CompanyType,Representative,Phone,Fax,Mobile,Email,WebSite,(SELECT COUNT(idSupplier) FROM tblOutcomes " &
                                 "WHERE idSupplier=LS.idSupplier) AS Used," &
                                 "(ISNULL((SELECT SUM(Amount) FROM tblAPDs WHERE APDType=1 AND idSupplier=LS.idSupplier AND idBudget=" & Organization.Budget.IdBudget & "),0)) AS APDTotalServices," &
                                 "(ISNULL((SELECT SUM(Amount) FROM tblAPDs WHERE APDType=2 AND idSupplier=LS.idSupplier AND idBudget=" & Organization.Budget.IdBudget & "),0)) AS APDTotalSales" &
                                 " FROM LookupSuppliers AS LS WHERE idSupplier=" & CInt(Me.mSelSupplier.Cells("idSupplier").Value)
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "supplier")
            ' If no row matches, Rows(0) throws; the Catch block logs the error, and the fields
            ' stay as they were.
            Supplier = dsGen.Tables("supplier").Rows(0)

            txtTitle.Text = Supplier.Item("Title")
            txtAFM.Text = Supplier.Item("AFM")
            txtDOY.Text = Supplier.Item("DOY")
            txtAddress.Text = Supplier.Item("Address")

            txtFax.Text = Supplier.Item("Fax")
            txtMobile.Text = Supplier.Item("Mobile")
            txtPhone.Text = Supplier.Item("Phone")
            txtRepresentative.Text = Supplier.Item("Representative")

            ' An empty stored email is shown as the grey hint, matching the way Save wrote it.
            If CStr(Supplier.Item("Email")).Length = 0 Then
                txtEmail.Text = EmailHint
                txtEmail.ForeColor = Color.Gray
            Else
                txtEmail.Text = Supplier.Item("Email")
                txtEmail.ForeColor = Color.Black
            End If

            If CStr(Supplier.Item("WebSite")).Length = 0 Then
                txtWebSite.Text = WebSiteHint
                txtWebSite.ForeColor = Color.Gray
            Else
                txtWebSite.Text = Supplier.Item("WebSite")
                txtWebSite.ForeColor = Color.Black
            End If

            cboCompanyType.Text = Supplier.Item("CompanyType")
            SelectComboItem(cboCategory, Supplier("idCategory"))
            ' The APD totals are formatted with the "C" currency format of the current culture.
            chkIsActive.Checked = Supplier.Item("isActive")
            lblAPDServices.Text = "Σύνολο ΑΠΔ για υπηρεσίες: " & CType(Supplier.Item("APDTotalServices"), Decimal).ToString("C")
            lblAPDSales.Text = "Σύνολο ΑΠΔ για αγαθά: " & CType(Supplier.Item("APDTotalSales"), Decimal).ToString("C")

            mFormState = FormStates.Edit
            ' Delete is enabled only when no outcome refers to this supplier. For example, Used =
            ' 3 disables it.
            fMain.btnDelete.Enabled = (CInt(Supplier.Item("Used")) = 0)
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            Call LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub

    ''' <summary>
    ''' Λήψη βοηθητικών δεδομένων (επαγγέλματα, νομικές μορφές)
    ''' </summary>
    Private Sub GetLookupData()
        ' Fills both combos from the database, each starting with a blank item of ID 0 so that
        ' index 0 always means "nothing chosen".
        Dim row As DataRow = Nothing
        Dim intType As Integer = 0
        Dim cSupplier As cSupplier = Nothing
        Exc = ""

        Try
            ClearDataset()
            cboCategory.Items.Clear()
            cboCompanyType.Items.Clear()
            cboCategory.Items.Add(New cComboItem("", 0))
            cboCompanyType.Items.Add(New cComboItem("", 0))

            cmdTXT.CommandText = "SELECT ID,Title FROM LookupSupplierCategories ORDER BY Title"
            adGen.SelectCommand = cmdTXT
            Conn.Open()
            adGen.Fill(dsGen, "categories")

            ' The adapter still points at cmdTXT, so changing its text makes the next Fill run the
            ' new query on the already open connection.
            cmdTXT.CommandText = "SELECT DISTINCT CompanyType FROM LookupSuppliers ORDER BY CompanyType"
            adGen.Fill(dsGen, "companytypes")

            For Each row In dsGen.Tables("categories").Rows
                ' A category whose title is exactly this fixed text is left out of the list.
                If row.Item("Title") <> "Νέο είδος! Παρακαλώ μετονομάστε..." Then cboCategory.Items.Add(New cComboItem(row.Item("Title"), row.Item("ID")))
            Next

            For Each row In dsGen.Tables("companytypes").Rows
                ' Company types have no key of their own, so they are numbered 1, 2, 3… in list
                ' order. Only their text is saved.
                intType += 1
                cboCompanyType.Items.Add(New cComboItem(row.Item("CompanyType"), intType))
            Next

            ' Both combos start on the blank item. GetSupplier or Save's reselection then chooses
            ' the real values.
            cboCategory.SelectedIndex = 0
            cboCompanyType.SelectedIndex = 0
        Catch ex As Exception
            Exc = ex.Message
        Finally
            Conn.Close()
        End Try

        If Exc.Length > 0 Then
            Call LogError(New StackTrace(), Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If
    End Sub
#End Region
End Class
