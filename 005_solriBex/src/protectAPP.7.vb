' Holds module-level licensing state: a license path and read key, a main module identifier,
' serial number strings, flags and a result code, plus the HTTPS addresses of Zoho CRM functions,
' each authenticated by an API key in the query string. Every function address comes in a v7 and a
' v2 form with the same function name, except the serial number data call, whose v2 name ends in
' 1.
Imports LicProtector
Imports RestSharp
Imports System.Security.Cryptography
Imports Newtonsoft.Json

Partial Module protectAPP

    Private sLicPath As String = ""
    Private sReadKey As String = ""
    Public snrModuleZoho As String

    Private nameMainModule As String = "TC001"

    Private iRes As Integer = 0

    Private licSerialNumber As String = ""
    Private licSerialNumber1 As String = ""

    Private newSerialnumber As Boolean = False
    Private useZoho As Boolean = False

    ''' <summary>
    ''' Of these four v7 addresses, only the serial number info one is Public, so it can be read
    ''' from outside the module.
    ''' </summary>
    Private urlAPIPutTextInCRM As String = "https://www.zohoapis.eu/crm/v7/functions/PutTextInAccount/actions/execute?auth_type=apikey&zapikey=YOUR_ZOHO_API_KEY"
    Private urlAPIGetModulesFromSNr As String = "https://www.zohoapis.eu/crm/v7/functions/getmodulesfromsnr/actions/execute?auth_type=apikey&zapikey=YOUR_ZOHO_API_KEY"
    Private urlAPIPutSerialNumberData As String = "https://www.zohoapis.eu/crm/v7/functions/standalone_acounts_get_serialnumber_data/actions/execute?auth_type=apikey&zapikey=YOUR_ZOHO_API_KEY"
    Public urlAPIPutInfoSNR As String = "https://www.zohoapis.eu/crm/v7/functions/PutInfoInSerialNumber/actions/execute?auth_type=apikey&zapikey=YOUR_ZOHO_API_KEY"


    ''' <summary>
    ''' The v2 addresses carry their own zapikey value, separate from the v7 one.
    ''' </summary>
    Private urlAPIPutTextInCRM_v2 As String = "https://www.zohoapis.eu/crm/v2/functions/PutTextInAccount/actions/execute?auth_type=apikey&zapikey=YOUR_ZOHO_API_KEY_V2"
    Private urlAPIGetModulesFromSNr_v2 As String = "https://www.zohoapis.eu/crm/v2/functions/getmodulesfromsnr/actions/execute?auth_type=apikey&zapikey=YOUR_ZOHO_API_KEY_V2"
    Private urlAPIPutSerialNumberData_v2 As String = "https://www.zohoapis.eu/crm/v2/functions/standalone_acounts_get_serialnumber_data1/actions/execute?auth_type=apikey&zapikey=YOUR_ZOHO_API_KEY_V2"
    Public urlAPIPutInfoSNR_v2 As String = "https://www.zohoapis.eu/crm/v2/functions/PutInfoInSerialNumber/actions/execute?auth_type=apikey&zapikey=YOUR_ZOHO_API_KEY_V2"

End Module
