' These are plain data classes for a licence record, its price list and stored login entries,
' shaped for Newtonsoft.Json serialization.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Converters

Public Class Licence
    
    Public Property id_licence As String
    Public Property email As String
    Public Property id_product As Long?
    Public Property max_pc As Integer?
    Public Property created_at As Date?
    Public Property max_login As Integer?
    Public Property max_tag As Integer?
    Public Property enabled As Boolean
    Public Property domain_licence As Boolean?
    Public Property id_domain As String
    Public Property domain_text As String
    Public Property id_computer As String
    Public Property EndFree As Boolean
    Public Property AppLockPassword As String
    
    
    ''' <summary>
    ''' The values are set explicitly, so reordering the members does not change their numbers, and
    ''' None is 0, which makes it the default.
    ''' </summary>
    Public Enum LicenceList As Long
        None = 0
        Free = 1
        Basic = 2 
        Flex = 3 
        Business = 4
        Domain = 5
        Individual = 6
    End Enum    
    ''' <summary>
    ''' Because JSON ignores ko, it is never written and stays None after deserialization until code
    ''' sets it.
    ''' </summary>
    <JsonIgnore()>
    Public Property ko As LicenceList
    
    Public Property LicencePrice As List(Of PriceList)
    
End Class


Public Class LoginList
    Public Property Login As String
    Public Property Pass As String
    Public Property Tag As String
    Public Property TagNote As String
    Public Property Created As Date
End Class

Public Class PriceList
    Public Property id as Integer
    Public Property nazev as String
    Public Property price As Decimal
End Class
