using System;
using System.Runtime.Serialization;

namespace Elvetix.Contracts.Data.PurchaseOrders
{
    /// <summary>
    /// A purchase order as GetPurchaseOrder returns it: its line items with what was received on
    /// each so far. The line item fields are the columns of the desktop's PO line item grid.
    /// </summary>
    [DataContract]
    public class PurchaseOrderRecord
    {
        [DataMember]
        public string PoId { get; set; }

        [DataMember]
        public string Comment { get; set; }

        [DataMember]
        public PurchaseOrderLineItemRecord[] LineItems { get; set; }
    }

    [DataContract]
    public class PurchaseOrderLineItemRecord
    {
        [DataMember]
        public int LineNumber { get; set; }

        [DataMember]
        public string VendorItemId { get; set; }

        [DataMember]
        public double QuantityOrdered { get; set; }

        [DataMember]
        public string UnitOfMeasure { get; set; }

        [DataMember]
        public decimal UnitPrice { get; set; }

        [DataMember]
        public string Description { get; set; }

        [DataMember]
        public string VendorName { get; set; }

        [DataMember]
        public bool IsCam { get; set; }

        [DataMember]
        public string BusinessUnit { get; set; }

        [DataMember]
        public string DeliveryLocationId { get; set; }

        [DataMember]
        public string ItemType { get; set; }

        [DataMember]
        public string DeliveryComment { get; set; }

        [DataMember]
        public string BuyerName { get; set; }

        [DataMember]
        public string DefaultCostCenter { get; set; }

        [DataMember]
        public LineItemReceivedRecord[] Received { get; set; }
    }

    /// <summary>
    /// One receipt against a PO line; UpdatePurchaseOrder sends the new ones.
    /// </summary>
    [DataContract]
    public class LineItemReceivedRecord
    {
        [DataMember]
        public string PoId { get; set; }

        [DataMember]
        public int LineNumber { get; set; }

        [DataMember]
        public double Quantity_Received { get; set; }

        [DataMember]
        public string Receipt_ID { get; set; }

        [DataMember]
        public DateTime DateReceived { get; set; }

        [DataMember]
        public string ManifestID { get; set; }
    }
}
