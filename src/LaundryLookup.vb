Imports System.Web
Imports System.Web.Script.Serialization
Imports Cylaza.Sysatro.CAS.Core

''' <summary>
''' Suggestions for the page's vendor and item boxes: JSON for the text typed (kind=vendor or kind=item),
''' each with its label, value (the name), code and, for items, the wash and ironing rates.
''' </summary>
Public Class LaundryLookup
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim obj As New LaundryBLL
        Dim text As String = If(context.Request("text"), "")
        Dim found As New List(Of Dictionary(Of String, Object))
        If context.Request("kind") = "item" Then
            For Each row As DataRow In obj.GetItemList(text).Rows
                found.Add(New Dictionary(Of String, Object) From {{"label", row("ITEMNAME")}, {"value", row("ITEMNAME")}, {"code", row("ITEMCODE")},
                                                                 {"washRate", row("WASHRATE")}, {"ironRate", row("IRONRATE")}})
            Next
        Else
            For Each row As DataRow In obj.GetVendorList(text).Rows
                found.Add(New Dictionary(Of String, Object) From {{"label", row("VENDORNAME")}, {"value", row("VENDORNAME")}, {"code", row("VENDORCODE")}})
            Next
        End If
        context.Response.ContentType = "application/json"
        context.Response.Write(New JavaScriptSerializer().Serialize(found))
    End Sub

End Class
