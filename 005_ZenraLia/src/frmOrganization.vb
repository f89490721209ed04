' Edits the single organization record. Load registers the form and calls GetDetails, which fills
' the controls from the first row returned by usp_GetOrganizationDetails through the shared
' Organization object. Save validates with FieldsValid, asks for confirmation, passes every field
' to usp_SetOrganizationDetails and then reloads through GetDetails. The shared command cmdSP,
' adapter adGen and connection Conn are opened and closed inside each call, and cmdSP's parameters
' are cleared afterwards so the next call starts empty. A logo is chosen by clicking the picture
' or its hint label, then checked and previewed by CheckImageFile, and is copied into ClientsPath
' under a name built from the organization's AFM after the stored procedure runs in Save.
Imports System.Data
Imports VistaDB.Provider
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Ionic.Zip.ZipFile
Public Class frmOrganization
    ''' <summary>
    ''' True while GetDetails writes into the controls, so the TextChanged handlers of the money
    ''' boxes do not blank values during the fill.
    ''' </summary>
    Private IsLoading As Boolean
    ''' <summary>
    ''' Full path of the logo to keep on Save: either the file chosen in CheckImageFile, or
    ''' ClientsPath plus the stored name after GetDetails; empty means no logo.
    ''' </summary>
    Private LogoFileName As String = ""
    ''' <summary>
    ''' True when LogoFileName already points into ClientsPath from GetDetails, which lets Save skip
    ''' the copy; choosing a new file sets it back to False.
    ''' </summary>
    Private LogoLoaded As Boolean

    Private Sub frmOrganization_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' ActivatedForm is set before ButtonStates runs, so ButtonStates works with this form.
        ActivatedForm = Me
        ButtonStates()
    End Sub

    Private Sub frmOrganization_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes Load: removes the same "fOrganization" key from LoadedForms and re-enables the
        ' menu item that Load disabled, so the menu can open the form again.
        RemoveForm("fOrganization")
        Deactivating()
        fMain.mnuOrganization.Enabled = True
    End Sub


    Private Sub frmOrganization_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Opens as an MDI child; the menu item stays disabled while the form is open so a second
        ' copy cannot be started from it.
        Me.MdiParent = fMain
        Me.Text = "Στοιχεία οργανισμού"
        lblLogoHint.Text = "Κάνετε κλικ εδώ για να επιλέξετε αρχείο εικόνας ως λογότυπο"
        PicLogo.Visible = False
        lblLogoHint.Visible = True
        OFL.Title = "Επιλογή αρχείου εικόνας ως λογότυπο"
        OFL.Filter = "Αρχεία εικόνας|*.jpg;*.png;*.gif"
        fMain.mnuOrganization.Enabled = False
        LoadedForms.Add(Me, "fOrganization")
        ' Controls are filled last, after the hint and dialog settings, because GetDetails may
        ' replace the hint label with the stored logo.
        GetDetails()
    End Sub

    ''' <summary>
    ''' Checks every rule before returning so that all failures are listed in one message. Email and
    ''' web site count as empty when they hold their hint text, and the representative's AFM is
    ''' checked only when one is given.
    ''' </summary>
    Private Function FieldsValid()
        Dim Ok As Boolean = True
        Dim Msg As String = ""

        If Trim(txtTitle.Text).Length = 0 Then
            Ok = False
            Msg = Msg & "Ο τίτλος του οργανισμού είναι κενός." & vbCrLf
        End If
        If Trim(txtAddress.Text).Length = 0 Then
            Ok = False
            Msg = Msg & "Η διεύθυνση του οργανισμού είναι κενή." & vbCrLf
        End If
        If Trim(txtAFM.Text).Length = 0 Then
            Ok = False
            Msg = Msg & "Το Α.Φ.Μ. του οργανισμού είναι κενό." & vbCrLf
        ElseIf Not (CheckAFM(Trim(txtAFM.Text))) Then
            Ok = False
            Msg = Msg & "Το Α.Φ.Μ. του οργανισμού δεν είναι έγκυρο." & vbCrLf
        End If
        If Trim(txtDOY.Text).Length = 0 Then
            Ok = False
            Msg = Msg & "Η Δ.Ο.Υ. του οργανισμού είναι κενή." & vbCrLf
        End If
        If Trim(txtEmail.Text).Length > 0 Then
            If Not (Trim(LCase(txtEmail.Text)).Equals(LCase(EmailHint))) Then
                If Not (CheckEmailAddress(Trim(txtEmail.Text))) Then
                    Ok = False
                    Msg = Msg & "Το email δεν είναι έγκυρο." & vbCrLf
                End If
            End If
        End If

        If Trim(txtWebSite.Text).Length > 0 Then
            If Not (Trim(LCase(txtWebSite.Text)).Equals(LCase(WebSiteHint))) Then
                If Not (CheckURL(Trim(txtWebSite.Text))) Then
                    Ok = False
                    Msg = Msg & "Το web site δεν είναι έγκυρο." & vbCrLf
                End If
            End If

        End If

        If Trim(txtRepAFM.Text).Length > 0 Then
            If Not (CheckAFM(Trim(txtRepAFM.Text))) Then
                Ok = False
                Msg = Msg & "Το Α.Φ.Μ. νόμιμου εκπροσώπου δεν είναι έγκυρο." & vbCrLf
            End If
        End If

        ' The euro sign is stripped because the boxes may show it when not focused. Each limit
        ' must be numeric, and the total must then be at least the larger of the services and
        ' sales limits. Example: services 300, sales 500 and total 400 take the first branch and
        ' fail, since 400 < 500; with services and sales both 500, the last branch compares the
        ' total with that shared value.
        Dim ServicesLimit As String = Trim(txtAPDServicesLimit.Text.Replace("€", ""))
        Dim SalesLimit As String = Trim(txtAPDSalesLimit.Text.Replace("€", ""))
        Dim TotLimit As String = Trim(txtAPDTotLimit.Text.Replace("€", ""))
        If Not (IsNumeric(ServicesLimit) And IsNumeric(SalesLimit) And IsNumeric(TotLimit)) Then
            Ok = False
            Msg = Msg & "Τα όρια αποδείξεων δαπανών πρέπει να είναι αριθμοί." & vbCrLf
        ElseIf CDec(ServicesLimit) < CDec(SalesLimit) Then
            If CDec(TotLimit) < CDec(SalesLimit) Then
                Ok = False
                Msg = Msg & "Το συνολικό όριο αποδείξεων δαπανών, είναι μικρότερο από το όριο για αγαθά." & vbCrLf
            End If
        ElseIf CDec(SalesLimit) < CDec(ServicesLimit) Then
            If CDec(TotLimit) < CDec(ServicesLimit) Then
                Ok = False
                Msg = Msg & "Το συνολικό όριο αποδείξεων δαπανών, είναι μικρότερο από το όριο για υπηρεσίες." & vbCrLf
            End If
        ElseIf CDec(TotLimit) < CDec(SalesLimit) Then
            Ok = False
            Msg = Msg & "Το συνολικό όριο αποδείξεων δαπανών, είναι μικρότερο από το όριο για υπηρεσίες ή αγαθά." & vbCrLf
        End If

        ' The heading is added only when at least one rule failed, so a valid form shows no
        ' message box.
        If Not (Ok) Then
            Msg = "Η ενέργεια ακυρώθηκε επειδή" & vbCrLf & Msg

            MsgBox(Msg, MsgBoxStyle.Exclamation, MSGActCancel)
        End If
        Return Ok
    End Function


    ''' <summary>
    ''' Stops on invalid fields or when the user answers No. Otherwise it builds one parameter per
    ''' column, runs the stored procedure, stores the logo file and, on success, reloads the form
    ''' through GetDetails.
    ''' </summary>
    Public Sub Save()
        If Not (FieldsValid()) Then
            Exit Sub
        End If
        If MsgBox("Πρόκειται να αποθηκευτούν τα στοιχεία του οργανισμού." & vbCrLf & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim paramTitle As New VistaDBParameter("@Title", VistaDBType.NVarChar, 100, 1)
        Dim paramAddress As New VistaDBParameter("@Address", VistaDBType.NVarChar, 100, 1)
        Dim paramCity As New VistaDBParameter("@City", VistaDBType.NVarChar, 50, 1)
        Dim paramAFM As New VistaDBParameter("@AFM", VistaDBType.VarChar, 9, 1)
        Dim paramDOY As New VistaDBParameter("@DOY", VistaDBType.NVarChar, 50, 1)
        Dim paramPhone As New VistaDBParameter("@Phone", VistaDBType.NVarChar, 50, 1)
        Dim paramFax As New VistaDBParameter("@Fax", VistaDBType.NVarChar, 50, 1)
        Dim paramEmail As New VistaDBParameter("@Email", VistaDBType.NVarChar, 100, 1)
        Dim paramWebSite As New VistaDBParameter("@WebSite", VistaDBType.NVarChar, 100, 1)
        Dim paramTaxPercent As New VistaDBParameter("@TaxPercent", VistaDBType.Decimal)
        Dim paramStampPercent As New VistaDBParameter("@StampPercent", VistaDBType.Decimal)
        Dim paramAPDServicesLimit As New VistaDBParameter("@APDServicesLimit", VistaDBType.[Money])
        Dim paramAPDSalesLimit As New VistaDBParameter("@APDSalesLimit", VistaDBType.[Money])
        Dim paramAPDTotLimit As New VistaDBParameter("@APDTotLimit", VistaDBType.[Money])
        Dim paramAggregateAmount As New VistaDBParameter("@AggregateAmount", VistaDBType.[Money])
        Dim paramIdOutcomeStart As New VistaDBParameter("@idOutcomeStart", VistaDBType.[BigInt])
        Dim paramIdIncomeStart As New VistaDBParameter("@idIncomeStart", VistaDBType.[BigInt])
        Dim paramIdAPDStart As New VistaDBParameter("@idAPDStart", VistaDBType.[BigInt])
        Dim paramIdMemberStart As New VistaDBParameter("@idMemberStart", VistaDBType.Int)
        Dim paramIdAssetStart As New VistaDBParameter("@idAssetStart", VistaDBType.Int)
        Dim paramRepName As New VistaDBParameter("@RepName", VistaDBType.NVarChar, 100, 1)
        Dim paramRepFName As New VistaDBParameter("@RepFName", VistaDBType.NVarChar, 50, 1)
        Dim paramRepProfession As New VistaDBParameter("@RepProfession", VistaDBType.NVarChar, 50, 1)
        Dim paramRepAFM As New VistaDBParameter("@RepAFM", VistaDBType.NVarChar, 9, 1)
        Dim paramRepAddress As New VistaDBParameter("@RepAddress", VistaDBType.NVarChar, 100, 1)
        Dim paramRepPhones As New VistaDBParameter("@RepPhones", VistaDBType.NVarChar, 50, 1)
        Dim paramLogoImage As New VistaDBParameter("@LogoImage", VistaDBType.NVarChar, 20, 1)
        Dim LogoImage As Image = Nothing

        ' Exc holds the exception message, so the error box appears only after Finally has closed
        ' the connection and cleared the parameters.
        Exc = ""
        Try

            With cmdSP.Parameters
                paramTitle.Value = Trim(txtTitle.Text)
                paramAddress.Value = Trim(txtAddress.Text)
                paramCity.Value = Trim(txtCity.Text)
                paramAFM.Value = Trim(txtAFM.Text)
                paramDOY.Value = Trim(txtDOY.Text)
                paramPhone.Value = Trim(txtPhone.Text)
                paramFax.Value = Trim(txtFax.Text)
                ' The grey hint text is stored as an empty string; it is matched trimmed and
                ' case-insensitively, as in FieldsValid.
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

                ' Both percentages come from shared arrays at fixed positions, not from controls
                ' on this form.
                paramTaxPercent.Value = TaxAPDPercents(0)

                paramStampPercent.Value = StampPercents(1)
                ' FieldsValid has already checked the three limits as numbers; the aggregate
                ' amount is converted here with the same euro stripping.
                paramAPDServicesLimit.Value = CDec(Trim(txtAPDServicesLimit.Text.Replace("€", "")))
                paramAPDSalesLimit.Value = CDec(Trim(txtAPDSalesLimit.Text.Replace("€", "")))
                paramAPDTotLimit.Value = CDec(Trim(txtAPDTotLimit.Text.Replace("€", "")))
                paramAggregateAmount.Value = CDec(Trim(txtAggregateAmount.Text.Replace("€", "")))
                ' Starting numbers are converted to each parameter's width: BigInt for outcomes,
                ' incomes and APDs, and Int for members and assets.
                paramIdOutcomeStart.Value = Convert.ToInt64(IdOutcome.Value)
                paramIdIncomeStart.Value = Convert.ToInt64(IdIncome.Value)
                paramIdAPDStart.Value = Convert.ToInt64(IdAPD.Value)
                paramIdMemberStart.Value = Convert.ToInt32(IdMember.Value)
                paramIdAssetStart.Value = Convert.ToInt32(IdAsset.Value)
                paramRepName.Value = Trim(txtRepName.Text)
                paramRepFName.Value = Trim(txtFName.Text)
                paramRepProfession.Value = Trim(txtRepProfession.Text)
                paramRepAFM.Value = Trim(txtRepAFM.Text)
                paramRepAddress.Value = Trim(txtRepAddress.Text)
                paramRepPhones.Value = Trim(txtRepPhones.Text)

                ' The stored logo name is the organization's AFM from the last GetDetails plus the
                ' file's extension, lower-cased: AFM 123456789 and Logo.PNG give 123456789.png.
                ' The name stays empty when no file is set or the file no longer exists.
                paramLogoImage.Value = ""
                If LogoFileName.Length > 0 Then

                    If File.Exists(LogoFileName) Then
                        paramLogoImage.Value = LCase(Organization.AFM & Path.GetExtension(LogoFileName))
                    End If
                End If

                ' Parameters are added to the shared command, so the Finally block clears them
                ' before cmdSP is reused.
                .AddRange(New VistaDBParameter() {paramTitle, paramAddress, paramCity, paramAFM, paramDOY, _
                                                  paramPhone, paramFax, paramEmail, paramWebSite, _
                                                  paramTaxPercent, paramStampPercent, _
                                                  paramAPDServicesLimit, _
                                                  paramAPDSalesLimit, paramAPDTotLimit, paramAggregateAmount, _
                                                  paramIdOutcomeStart, paramIdIncomeStart, paramIdAPDStart, _
                                                  paramIdMemberStart, paramIdAssetStart, paramRepName, paramRepFName, paramRepProfession, paramRepAFM, _
                                                  paramRepAddress, paramRepPhones, paramLogoImage})
            End With
            cmdSP.CommandText = "usp_SetOrganizationDetails"
            adGen.SelectCommand = cmdSP
            Conn.Open()
            ' The procedure runs before the logo file is copied. An exception during the copy
            ' still reaches the Catch, after the record has been written.
            cmdSP.ExecuteNonQuery()

            If Not (LogoFileName Is Nothing) Then
                If LogoFileName.Length > 0 Then
                    ' A logo that came from ClientsPath is already in place, while a newly chosen
                    ' one replaces any file with the same target name.
                    If Not (LogoLoaded) Then

                        If File.Exists(ClientsPath & LCase(Organization.AFM & Path.GetExtension(LogoFileName))) Then File.Delete(ClientsPath & LCase(Organization.AFM & Path.GetExtension(LogoFileName)))
                        File.Copy(LogoFileName, ClientsPath & LCase(Organization.AFM & Path.GetExtension(LogoFileName)), True)
                    End If
                    ' Organization.LogoImage is updated before ShowLogoImage, which reads the file
                    ' from ClientsPath by that name.
                    Organization.LogoImage = LCase(Organization.AFM & Path.GetExtension(LogoFileName))
                    ShowLogoImage()
                Else
                    Organization.LogoImage = ""
                End If
            Else
                Organization.LogoImage = ""
            End If


            ' The members menu is enabled once the organization details have been saved.
            fMain.mnuMembers.Enabled = True

            LogUserAction(UserActions.UpdateOrganzation, "", False)


        Catch ex As Exception
            Exc = ex.Message
        Finally
            ' Runs on both success and failure, so the connection is closed and the shared
            ' parameter list is empty for the next command.
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        Else
            ' Reloading sets LogoLoaded and LogoFileName from the stored name, so a second Save
            ' does not copy the logo again.
            GetDetails()
            MsgBox("Η αποθήκευση ολοκληρώθηκε με επιτυχία.", MsgBoxStyle.Information, "Επιτυχία")
        End If


    End Sub

    ''' <summary>
    ''' Shows the logo stored in ClientsPath under Organization.LogoImage. A missing file or an
    ''' unreadable image throws to the caller, whose Catch reports it.
    ''' </summary>
    Private Sub ShowLogoImage()
        Dim imgLogo As Image = Nothing
        Dim objGraphics As Graphics = Nothing
        Dim intWidth As Integer
        Dim intHeight As Integer


        Dim myBitMap As Image = Nothing

        ' Read through a stream: Mono's GDI+ cannot open the path's backslashes.
        imgLogo = Image.FromStream(New MemoryStream(File.ReadAllBytes(ClientsPath & Organization.LogoImage)))

        intWidth = imgLogo.Width
        intHeight = imgLogo.Height

        ' The image is drawn into a new bitmap so imgLogo can be disposed.
        myBitMap = New Bitmap(intWidth, intHeight)
        objGraphics = Graphics.FromImage(myBitMap)
        objGraphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        objGraphics.DrawImage(imgLogo, 0, 0, intWidth, intHeight)

        objGraphics.Dispose()
        ' The old image is disposed only after the PictureBox points at the new one, so the
        ' control never paints a disposed image.
        Dim OldImage As Image = PicLogo.Image
        PicLogo.Image = myBitMap
        If OldImage IsNot Nothing Then OldImage.Dispose()
        objGraphics = Nothing
        imgLogo.Dispose()
        PicLogo.Visible = True
        lblLogoHint.Visible = False
    End Sub

    ''' <summary>
    ''' Loads the organization row and fills every control from it. The ID starting numbers can be
    ''' edited only while the matching table has no records.
    ''' </summary>
    Public Sub GetDetails()
        Dim rec As DataRow = Nothing
        Dim oItem As cComboItem = Nothing

        Exc = ""
        Try
            ' Both flags are reset first: the fill must not trigger the money boxes' TextChanged
            ' checks, and LogoLoaded becomes True only if the stored logo file exists.
            IsLoading = True
            LogoLoaded = False
            ClearDataset()
            adGen.SelectCommand = cmdSP
            Conn.Open()

            cmdSP.CommandText = "usp_GetOrganizationDetails"
            adGen.Fill(dsGen, "org")
            ' Only the first row is used; if the procedure returns none, Rows(0) throws and the
            ' message is shown through the error path below.
            rec = dsGen.Tables("org").Rows(0)
            ' Organization.Data is set to the row before its properties are read into the
            ' controls.
            Organization.Data = rec

            txtTitle.Text = Organization.Title
            txtAddress.Text = rec.Item("Address")
            txtCity.Text = Organization.City
            txtAFM.Text = Organization.AFM
            txtDOY.Text = Organization.DOY
            txtPhone.Text = Organization.Phone
            txtFax.Text = Organization.Fax
            txtWFAccessCode.Text = Organization.WFAccessCode

            ' An empty email is shown as the grey hint text, which Save and FieldsValid treat as
            ' empty.
            If Organization.Email.Length > 0 Then
                txtEmail.Text = Organization.Email
                txtEmail.ForeColor = Color.Black
            Else
                txtEmail.Text = EmailHint
                txtEmail.ForeColor = Color.Gray
            End If
            
            If Organization.WebSite.Length > 0 Then
                txtWebSite.Text = Organization.WebSite
                txtWebSite.ForeColor = Color.Black
            Else
                txtWebSite.Text = WebSiteHint
                txtWebSite.ForeColor = Color.Gray
            End If

            txtAPDServicesLimit.Text = Organization.APDServicesLimit
            txtAPDSalesLimit.Text = Organization.APDSalesLimit
            txtAPDTotLimit.Text = Organization.APDTotLimit
            txtAggregateAmount.Text = Organization.AggregateAmount
            txtRepName.Text = Organization.RepName
            txtFName.Text = Organization.RepFName
            txtRepProfession.Text = Organization.RepProfession
            txtRepAFM.Text = Organization.RepAFM
            txtRepAddress.Text = Organization.RepAddress
            txtRepPhones.Text = Organization.RepPhones
            ' The stored logo is shown only if its file still exists in ClientsPath.
            If Organization.LogoImage.Length > 0 Then
                If File.Exists(ClientsPath & Organization.LogoImage) Then

                    ShowLogoImage()
                    PicLogo.Visible = True
                    lblLogoHint.Visible = False
                    LogoLoaded = True
                    LogoFileName = ClientsPath & Organization.LogoImage

                End If
            End If

            IdOutcome.Value = Organization.IdOutcomeStart
            IdIncome.Value = Organization.IdIncomeStart
            IdAPD.Value = Organization.IdAPDStart
            IdMember.Value = Organization.IdMemberStart
            IdAsset.Value = Organization.IdAssetStart

            ' The money boxes get their display form after the values are set, while IsLoading is
            ' still True.
            ShowEuro(txtAPDServicesLimit)
            ShowEuro(txtAPDSalesLimit)
            ShowEuro(txtAPDTotLimit)
            ShowEuro(txtAggregateAmount)

            ' Example: with Organization.Outcomes at 0 the outcome starting number can be changed;
            ' once it is 5 the control is disabled and Save sends the loaded value back.
            IdOutcome.Enabled = (Organization.Outcomes = 0)
            IdIncome.Enabled = (Organization.Incomes = 0)
            IdAPD.Enabled = (Organization.APDs = 0)
            IdMember.Enabled = (Organization.Members = 0)
            IdAsset.Enabled = (Organization.Assets = 0)
            IsLoading = False
        Catch ex As Exception
            Exc = ex.Message

        Finally
            ' IsLoading is cleared here as well, so a failed load does not leave the TextChanged
            ' checks switched off.
            IsLoading = False
            Conn.Close()
            cmdSP.Parameters.Clear()
        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Accepts an image only up to 160 by 160 pixels; for example, 200 by 100 is rejected because
    ''' of its width. An accepted image is copied into a new bitmap and shown, becomes LogoFileName,
    ''' and sets LogoLoaded to False so that Save copies it into ClientsPath.
    ''' </summary>
    Private Sub CheckImageFile(ByVal FileName As String)
        Dim imgLogo As Image = Nothing
        Dim objGraphics As Graphics = Nothing
        Dim intWidth As Integer
        Dim intHeight As Integer


        Dim myBitMap As Image = Nothing

        Exc = ""
        Try
            ' Image.FromFile keeps the file open until the image is disposed, which is why the
            ' preview uses a copy and Finally disposes the original.
            imgLogo = Image.FromFile(FileName)
            If imgLogo.Width > 160 Or imgLogo.Height > 160 Then
                ' LogoFileName still names the logo shown (or none), so Save keeps it.
                MsgBox("Το αρχείο που επιλέξατε υπερβαίνει τις διαστάσεις 160 Χ 160 pixel", MsgBoxStyle.Exclamation, MSGActCancel)
            Else

                intWidth = imgLogo.Width
                intHeight = imgLogo.Height

                myBitMap = New Bitmap(intWidth, intHeight)
                objGraphics = Graphics.FromImage(myBitMap)
                objGraphics.InterpolationMode = InterpolationMode.HighQualityBicubic
                objGraphics.DrawImage(imgLogo, 0, 0, intWidth, intHeight)

                objGraphics.Dispose()
                PicLogo.Image = myBitMap
                lblLogoHint.Visible = False
                PicLogo.Visible = True
                LogoFileName = FileName
                LogoLoaded = False
            End If
        Catch ex As Exception
            Exc = ex.Message
        Finally
            If imgLogo IsNot Nothing Then imgLogo.Dispose()

        End Try
        If Exc.Length > 0 Then
            LogError(New StackTrace, Me.Name, Exc, "")
            MsgBox(Exc, MsgBoxStyle.Critical, MSGError)
        End If

    End Sub

    ''' <summary>
    ''' Gaining focus removes any euro sign so the user edits the bare number; Leave hands the box
    ''' back to ShowEuro.
    ''' </summary>
    Private Sub txtAPDSalesLimit_GotFocus(sender As System.Object, e As System.EventArgs) Handles txtAPDSalesLimit.GotFocus
        txtAPDSalesLimit.Text = Trim(txtAPDSalesLimit.Text.Replace("€", ""))
    End Sub

    Private Sub txtAPDSalesLimit_Leave(sender As Object, e As System.EventArgs) Handles txtAPDSalesLimit.Leave
        ShowEuro(txtAPDSalesLimit)
    End Sub

    Private Sub txtAPDServicesLimit_GotFocus(sender As System.Object, e As System.EventArgs) Handles txtAPDServicesLimit.GotFocus
        txtAPDServicesLimit.Text = Trim(txtAPDServicesLimit.Text.Replace("€", ""))
    End Sub

    Private Sub txtAPDServicesLimit_Leave(sender As Object, e As System.EventArgs) Handles txtAPDServicesLimit.Leave
        ShowEuro(txtAPDServicesLimit)
    End Sub

    ''' <summary>
    ''' Non-numeric input empties the box as it is typed, except while GetDetails fills the form.
    ''' Example: typing 12a leaves an empty box.
    ''' </summary>
    Private Sub txtAPDServicesLimit_TextChanged(sender As Object, e As System.EventArgs) Handles txtAPDServicesLimit.TextChanged
        If IsLoading Then Exit Sub
        If Trim(txtAPDServicesLimit.Text).Length > 0 Then
            If Not (IsNumeric(Trim(txtAPDServicesLimit.Text))) Then
                txtAPDServicesLimit.Text = ""
            End If
        End If
    End Sub

    Private Sub txtAPDSalesLimit_TextChanged(sender As Object, e As System.EventArgs) Handles txtAPDSalesLimit.TextChanged
        If IsLoading Then Exit Sub
        If Trim(txtAPDSalesLimit.Text).Length > 0 Then
            If Not (IsNumeric(Trim(txtAPDSalesLimit.Text))) Then
                txtAPDSalesLimit.Text = ""
            End If
        End If
    End Sub

    Private Sub txtAPDTotLimit_GotFocus(sender As System.Object, e As System.EventArgs) Handles txtAPDTotLimit.GotFocus
        txtAPDTotLimit.Text = Trim(txtAPDTotLimit.Text.Replace("€", ""))
    End Sub

    Private Sub txtAPDTotLimit_Leave(sender As Object, e As System.EventArgs) Handles txtAPDTotLimit.Leave
        ShowEuro(txtAPDTotLimit)
    End Sub

    Private Sub txtAPDTotLimit_TextChanged(sender As Object, e As System.EventArgs) Handles txtAPDTotLimit.TextChanged
        If IsLoading Then Exit Sub
        If Trim(txtAPDTotLimit.Text).Length > 0 Then
            If Not (IsNumeric(Trim(txtAPDTotLimit.Text))) Then
                txtAPDTotLimit.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entering the box clears the grey hint so the user types into an empty field in black.
    ''' </summary>
    Private Sub txtEmail_Enter(sender As Object, e As System.EventArgs) Handles txtEmail.Enter
        If Trim(LCase(txtEmail.Text)).Equals(LCase(EmailHint)) Then
            txtEmail.Text = ""
            txtEmail.ForeColor = Color.Black
        End If
    End Sub


    Private Sub txtWebSite_Enter(sender As Object, e As System.EventArgs) Handles txtWebSite.Enter
        If Trim(LCase(txtWebSite.Text)).Equals(LCase(WebSiteHint)) Then
            txtWebSite.Text = ""
            txtWebSite.ForeColor = Color.Black
        End If
    End Sub
   
    ''' <summary>
    ''' Leaving an empty box restores the grey hint; text equal to the hint is greyed even when
    ''' typed by hand.
    ''' </summary>
    Private Sub txtEmail_Leave(sender As Object, e As System.EventArgs) Handles txtEmail.Leave
        If Trim(txtEmail.Text).Length = 0 Then
            txtEmail.Text = EmailHint
            txtEmail.ForeColor = Color.Gray
        Else
            If Trim(LCase(txtEmail.Text)).Equals(LCase(EmailHint)) Then
                txtEmail.ForeColor = Color.Gray
            End If
        End If
    End Sub

    Private Sub txtWebSite_Leave(sender As Object, e As System.EventArgs) Handles txtWebSite.Leave
        If Trim(txtWebSite.Text).Length = 0 Then
            txtWebSite.Text = WebSiteHint
            txtWebSite.ForeColor = Color.Gray
        Else
            If Trim(LCase(txtWebSite.Text)).Equals(LCase(WebSiteHint)) Then
                txtWebSite.ForeColor = Color.Gray
            End If
        End If
    End Sub

    ''' <summary>
    ''' The picture and the hint label open the same dialog, so a logo can be chosen whether or not
    ''' one is shown.
    ''' </summary>
    Private Sub lblLogoHint_Click(sender As Object, e As System.EventArgs) Handles lblLogoHint.Click
        If OFL.ShowDialog = Windows.Forms.DialogResult.OK Then
            CheckImageFile(OFL.FileName)
        End If
    End Sub

    Private Sub PicLogo_Click(sender As Object, e As System.EventArgs) Handles PicLogo.Click
        If OFL.ShowDialog = Windows.Forms.DialogResult.OK Then
            CheckImageFile(OFL.FileName)
        End If

    End Sub

    ''' <summary>
    ''' Clearing LogoFileName makes Save store an empty logo name; the existing file in ClientsPath
    ''' is not deleted here.
    ''' </summary>
    Private Sub mnuRemoveLogo_Click(sender As Object, e As System.EventArgs) Handles mnuRemoveLogo.Click
        LogoFileName = ""
        LogoLoaded = False
        PicLogo.Image = Nothing

    End Sub

    ''' <summary>
    ''' Uses the same euro handling as the limit boxes.
    ''' </summary>
    Private Sub txtAggregateAmount_GotFocus(sender As Object, e As System.EventArgs) Handles txtAggregateAmount.GotFocus
        txtAggregateAmount.Text = Trim(txtAggregateAmount.Text.Replace("€", ""))
    End Sub

    Private Sub txtAggregateAmount_Leave(sender As Object, e As System.EventArgs) Handles txtAggregateAmount.Leave
        ShowEuro(txtAggregateAmount)
    End Sub

    ''' <summary>
    ''' Uses the same numeric filter as the limit boxes, and it is also suspended while IsLoading is
    ''' True.
    ''' </summary>
    Private Sub txtAggregateAmount_TextChanged(sender As Object, e As System.EventArgs) Handles txtAggregateAmount.TextChanged

        If IsLoading Then Exit Sub
        If Trim(txtAggregateAmount.Text).Length > 0 Then
            If Not (IsNumeric(Trim(txtAggregateAmount.Text))) Then
                txtAggregateAmount.Text = ""
            End If
        End If
    End Sub
End Class
