/*
 * Declares a WCF contract for two parallel sets of records, labels and layouts. Each set has a
 * get-all call that returns a DataSet, an add call that takes a name, a description, a byte
 * payload, a profile id and a record id, a bulk set call that takes a DataSet, and a remove-by-id
 * call.
 */
using System.Data;
using System.ServiceModel;

namespace Elvetix.Contracts.Services
{
    /// <summary>
    /// Unlike the other contracts here, this one sets no namespace, so WCF falls back to its
    /// default.
    /// </summary>
    [ServiceContract]
    public interface IIntraLabelService
    {
        #region Labels Services

        [OperationContract]
        DataSet GetAllLabels();

        [OperationContract]
        DataSet GetLabel(int labelID, int profileID);

        [OperationContract]
        int AddLabel(string labelName,
            string labelDescription,
            byte[] labelImage,
            bool bOverwrite,
            int profileID,
            int labelID);

        [OperationContract]
        bool SetLabels(DataSet ds);

        [OperationContract]
        bool RemoveLabel(int labelID);

        #endregion

        #region Layouts Services

        [OperationContract]
        DataSet GetAllLayouts();

        [OperationContract]
        bool GetLayout(int layoutID);

        [OperationContract]
        int AddLayout(string layoutName,
            string layoutDescription,
            byte[] layoutData,
            int profileID,
            int layoutID);

        [OperationContract]
        bool SetLayouts(DataSet ds);

        [OperationContract]
        bool RemoveLayout(int layoutID);

        #endregion
    }
}
