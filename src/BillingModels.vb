''' <summary>
''' Plain data holders whose lowercase property names mirror billing and licence response fields.
''' VerifyResponse nests one OrderRow, and VerifyResponseLicence nests one Licence. The classes hold
''' no logic and no shared state.
''' </summary>
Public Class VerifyResponse
    Public Property status As String

    Public Property token As String

    ''' <summary>
    ''' Square brackets are needed because Error is a Visual Basic keyword.
    ''' </summary>
    Public Property [error] As String

    Public Property vs As String

    Public Property order As OrderRow

    Public Property price As Decimal
End Class


Public Class OrderRow
    Public Property id_order As String
    Public Property email As String
    Public Property id_product As Integer
    Public Property status As String
    ''' <summary>
    ''' Both timestamps are nullable, so an absent date stays Nothing instead of becoming
    ''' Date.MinValue.
    ''' </summary>
    Public Property created_at As Date?
    Public Property paid_at As Date?
    Public Property vs As String
    Public Property price As Decimal
    Public Property billing_name As String
    Public Property billing_street As String
    Public Property billing_city As String
    Public Property billing_zip As String
    Public Property billing_country As String
    Public Property billing_company As String
    Public Property billing_ico As String
    Public Property billing_dic As String
End Class


Public Class VerifyResponseLicence
    Public Property status As String

    Public Property [error] As String

    Public Property licence As Licence
End Class


Public Class BillingResponse
    Public Property status As String
End Class
Public Class PcItem
    Public Property id_pc As String
    ''' <summary>
    ''' Unlike OrderRow's dates, this Date is not nullable, so an unset value reads as
    ''' Date.MinValue.
    ''' </summary>
    Public Property created_at As Date
    Public Property retired As Boolean
End Class
