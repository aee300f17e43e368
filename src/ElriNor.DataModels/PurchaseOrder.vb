Imports System.ComponentModel
Imports Elvetix.Contracts.Data.PurchaseOrders

''' <summary>
''' The purchase order being received, one row per line item; Received holds what this manifest
''' receives against each line.
''' </summary>
Public Class PurchaseOrder
    Inherits BindingList(Of PoLineItem)

    ''' <summary>
    ''' Copies the order's id and comment, then wraps each line item record in a PoLineItem. When
    ''' LineItems is Nothing, the list stays empty.
    ''' </summary>
    Public Sub New(po As PurchaseOrderRecord)
        PoId = po.PoId
        Comment = po.Comment
        If po.LineItems IsNot Nothing Then
            For Each li In po.LineItems
                Add(New PoLineItem(li))
            Next
        End If
    End Sub

    Public ReadOnly Property PoId As String
    Public ReadOnly Property Comment As String

    Public ReadOnly Property HasQuantitiesReceived As Boolean
        Get
            ' True as soon as any received entry on any line has a quantity above zero. Entries
            ' with zero or a lower quantity do not count.
            Return Me.Any(Function(li) li.Received.Any(Function(r) r.Quantity_Received > 0))
        End Get
    End Property

    ''' <summary>
    ''' The received quantities to send with the manifest, each marked with its manifest id.
    ''' </summary>
    Public Function GetReceivedRecords(manifestId As String) As LineItemReceivedRecord()
        ' Only entries with a positive quantity and no manifest id yet are sent. For example, a
        ' line holding entries {5, no id} and {2, id already set} sends only the 5.
        Dim lst As New List(Of LineItemReceivedRecord)
        For Each li In Me
            For Each r In li.Received.Where(Function(x) x.Quantity_Received > 0 AndAlso String.IsNullOrEmpty(x.ManifestID))
                ' The entry is stamped in place, so once it carries a non-empty id, later calls
                ' skip it.
                r.ManifestID = manifestId
                ' Date.MinValue is treated as a date that was never set, and the entry gets the
                ' current time instead.
                If r.DateReceived = Date.MinValue Then r.DateReceived = DateTime.Now
                lst.Add(New LineItemReceivedRecord With {.PoId = PoId, .LineNumber = li.LineNumber, .Quantity_Received = r.Quantity_Received,
                                                         .Receipt_ID = r.Receipt_ID, .DateReceived = r.DateReceived, .ManifestID = manifestId})
            Next
        Next
        ' Returns new records copied from the stamped entries; the array is empty when nothing
        ' qualifies.
        Return lst.ToArray()
    End Function
End Class

Public Class PoLineItem
    Public Sub New(li As PurchaseOrderLineItemRecord)
        LineNumber = li.LineNumber
        VendorItemId = li.VendorItemId
        Description = li.Description
        QuantityOrdered = li.QuantityOrdered
        UnitOfMeasure = li.UnitOfMeasure
        Received = New BindingList(Of PoLineItemReceived)
        If li.Received IsNot Nothing Then
            For Each r In li.Received
                ' Keeps each record's ManifestID, so entries already sent with an earlier manifest
                ' are skipped by GetReceivedRecords.
                Received.Add(New PoLineItemReceived With {.Quantity_Received = r.Quantity_Received, .Receipt_ID = r.Receipt_ID, .DateReceived = r.DateReceived, .ManifestID = r.ManifestID})
            Next
        End If
        ' Ensures every line has at least one received entry, a blank one for the user to fill in
        ' when the record carried none.
        If Received.Count = 0 Then Received.Add(New PoLineItemReceived())
    End Sub

    Public Property LineNumber As Integer
    Public Property VendorItemId As String
    Public Property Description As String
    Public Property QuantityOrdered As Double
    Public Property UnitOfMeasure As String
    Public Property Received As BindingList(Of PoLineItemReceived)
End Class
