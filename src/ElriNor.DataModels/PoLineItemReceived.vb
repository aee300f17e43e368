''' <summary>
''' Holds the quantity, receipt, date and manifest recorded for one received purchase-order line.
''' </summary>
Public Class PoLineItemReceived

  Public Property Quantity_Received As Double
  Public Property Receipt_ID As String
  Public Property DateReceived As Date
  Public Property ManifestID As String


End Class
