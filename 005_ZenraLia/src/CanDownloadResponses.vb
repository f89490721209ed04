''' <summary>
''' Answers of the update service (Response.RET of CandDownload). The values must agree with the
''' service.
''' </summary>
Public Enum CanDownloadResponses
    DownloadAllowed = 0
    NoSubscription = 1
    RegNotFound = 2
    ServiceClosed = 3
    SubscriptionExpired = 4
    TrialExpired = 5
End Enum
