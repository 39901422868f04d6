''' <summary>
''' Where a new hire goes in the payroll system: the target company and which of the hire's codes
''' fill the cost centres CC1 to CC3, as read by M3Interface.GetMappingConfig.
''' </summary>
Public Class MappingConfig
    Public Property CompanyCode As String
    Public Property CC1 As String
    Public Property CC1Value As String
    Public Property CC2 As String
    Public Property CC2Value As String
    Public Property CC3 As String
    Public Property CC3Value As String
    Public Property LinkCCToRates As Boolean
End Class
