' Holds one organization's details, rates, limits, id starting values and running totals as public
' fields copied out of a DataRow. The constructor and the Data setter perform the same
' column-by-column copy, so a new column must be added to both lists. The fields are snapshots:
' editing the row afterwards does not change them, and assigning a field does not write back to
' the row.
Imports System.Data
Public Class clsOrganization
    Public Title As String
    Public Address As String
    Public City As String
    Public AFM As String
    Public DOY As String
    Public Phone As String
    Public Fax As String
    Public Email As String
    Public WebSite As String
    Public TaxPercent As Decimal
    Public StampPercent As Decimal
    Public APDServicesLimit As Decimal
    Public APDSalesLimit As Decimal
    Public APDTotLimit As Decimal
    Public AggregateAmount As Decimal
    Public IdIncomeStart As Long
    Public IdOutcomeStart As Long
    Public IdAPDStart As Long
    Public IdMemberStart As Integer
    Public IdAssetStart As Integer

    'Data members, i.e. those who change value when income or outcome etc have been calculated
    Public Outcomes As Long
    Public Incomes As Long
    Public APDs As Long
    Public Members As Integer
    Public Assets As Integer
    Public Records As Integer
    Public Tax As Decimal
    ''' <summary>
    ''' Neither the constructor nor the Data setter assigns tblBudgets, tblTranslations or Budget;
    ''' they stay Nothing until other code sets them.
    ''' </summary>
    Public tblBudgets As DataTable
    Public tblTranslations As DataTable
    Public Budget As cBudget

    ''' <summary>
    ''' Public alongside the Data property, so assigning mData directly skips the field copy that
    ''' the setter performs.
    ''' </summary>
    Public mData As DataRow
    Public Property Data() As DataRow
        Get
            Return mData
        End Get
        Set(ByVal dRow As DataRow)
            ' Every listed column must exist in the row and hold a value convertible to its
            ' field's type; otherwise the setter throws partway through, leaving earlier fields
            ' updated and later ones unchanged while mData already points at the new row.
            mData = dRow
            Title = mData.Item("Title")
            Address = mData.Item("Address")
            City = mData.Item("City")
            AFM = mData.Item("AFM")
            DOY = mData.Item("DOY")
            Phone = mData.Item("Phone")
            Fax = mData.Item("Fax")
            Email = mData.Item("Email")
            WebSite = mData.Item("WebSite")
            TaxPercent = mData.Item("TaxPercent")
            StampPercent = mData.Item("StampPercent")
            APDServicesLimit = mData.Item("APDServicesLimit")
            APDSalesLimit = mData.Item("APDSalesLimit")
            APDTotLimit = mData.Item("APDTotLimit")
            AggregateAmount = mData.Item("AggregateAmount")
            IdIncomeStart = mData.Item("idIncomeStart")
            IdOutcomeStart = mData.Item("idOutcomeStart")
            IdAPDStart = mData.Item("idAPDStart")
            IdMemberStart = mData.Item("idMemberStart")
            IdAssetStart = mData.Item("idAssetStart")
            Records = mData.Item("Records")
            Tax = mData.Item("Tax")
            Outcomes = mData.Item("Outcomes")
            Incomes = mData.Item("Incomes")
            APDs = mData.Item("APDs")
            Members = mData.Item("Members")
            Assets = mData.Item("Assets")
            WFAccessCode = mData.Item("WFAccessCode")
            RepName = mData.Item("RepName")
            RepFName = mData.Item("RepFName")
            RepProfession = mData.Item("RepProfession")
            RepAFM = mData.Item("RepAFM")
            RepAddress = mData.Item("RepAddress")
            RepPhones = mData.Item("RepPhones")
            LogoImage = mData.Item("LogoImage")

        End Set
    End Property

    ''' <summary>
    ''' Copies the fields but does not store the row, so Data returns Nothing until it is assigned.
    ''' </summary>
    Public Sub New(ByVal dRow As DataRow)
        Title = dRow.Item("Title")
        Address = dRow.Item("Address")
        City = dRow.Item("City")
        AFM = dRow.Item("AFM")
        DOY = dRow.Item("DOY")
        Phone = dRow.Item("Phone")
        Fax = dRow.Item("Fax")
        Email = dRow.Item("Email")
        WebSite = dRow.Item("WebSite")
        TaxPercent = dRow.Item("TaxPercent")
        StampPercent = dRow.Item("StampPercent")
        APDServicesLimit = dRow.Item("APDServicesLimit")
        APDSalesLimit = dRow.Item("APDSalesLimit")
        APDTotLimit = dRow.Item("APDTotLimit")
        AggregateAmount = dRow.Item("AggregateAmount")
        IdIncomeStart = dRow.Item("idIncomeStart")
        IdOutcomeStart = dRow.Item("idOutcomeStart")
        IdAPDStart = dRow.Item("idAPDStart")
        IdMemberStart = dRow.Item("idMemberStart")
        IdAssetStart = dRow.Item("idAssetStart")
        Records = dRow.Item("Records")
        Tax = dRow.Item("Tax")
        Outcomes = dRow.Item("Outcomes")
        Incomes = dRow.Item("Incomes")
        APDs = dRow.Item("APDs")
        Members = dRow.Item("Members")
        Assets = dRow.Item("Assets")
        ' The representative, logo and access-code fields are declared after the constructor but
        ' are filled here like the rest.
        WFAccessCode = dRow.Item("WFAccessCode")
        RepName = dRow.Item("RepName")
        RepFName = dRow.Item("RepFName")
        RepProfession = dRow.Item("RepProfession")
        RepAFM = dRow.Item("RepAFM")
        RepAddress = dRow.Item("RepAddress")
        RepPhones = dRow.Item("RepPhones")
        LogoImage = dRow.Item("LogoImage")

    End Sub
    Public RepName As String
    Public RepFName As String
    Public RepProfession As String
    Public RepAFM As String
    Public RepAddress As String
    Public RepPhones As String
    Public LogoImage As String
    Public WFAccessCode As String

End Class
