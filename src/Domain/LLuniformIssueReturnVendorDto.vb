Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>Header of a uniform issue/return document, as the page hands it to LaundryBLL.</summary>
    Public Class LLuniformIssueReturnVendorDtoHDR
        ''' <summary>
        ''' The document number; saving under a number already stored replaces that document.
        ''' </summary>
        Public Property SerialNo As Integer
        Public Property ReferenceNo As Integer
        Public Property ReferenceDate As Date
        Public Property Remarks As String
        Public Property User As String
        Public Property Vendor As String
        Public Property MhCode As String
        ''' <summary>
        ''' The lines are saved in list order, and an empty list stores a header without lines.
        ''' </summary>
        Public Property ItemList As List(Of LLuniformIssueReturnVendorDtoDTL)
    End Class

    ''' <summary>One item line of a uniform issue/return document.</summary>
    Public Class LLuniformIssueReturnVendorDtoDTL
        ''' <summary>
        ''' This must equal the header's SerialNo, since lines are read back by the header's number.
        ''' </summary>
        Public Property SerialNo As Integer
        Public Property ListingNo As Integer
        Public Property Item As String
        Public Property IssuedQty As Integer
        Public Property ReturnedQty As Integer
        Public Property Vendor As String
        Public Property MhCode As String
        ''' <summary>
        ''' Holds "Y" or "N" in the stored data; when it is "N", the matching amount is 0.
        ''' </summary>
        Public Property ForWash As String
        Public Property ForIron As String
        Public Property WashRate As Decimal
        Public Property IronRate As Decimal
        Public Property WashAmount As Decimal
        Public Property IronAmount As Decimal
        ''' <summary>
        ''' Stored as given; in the saved data it equals WashAmount plus IronAmount, for example
        ''' 37.50 + 15.00 = 52.50.
        ''' </summary>
        Public Property TotalAmount As Decimal
        Public Property TransType As String
    End Class

End Namespace
