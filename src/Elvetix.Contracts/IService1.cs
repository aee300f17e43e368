/*
 * WCF service contract with two operations, one taking an int and one taking a CompositeType.
 */
using System.ServiceModel;

namespace Elvetix.Contracts
{
    [ServiceContract]
    public interface IService1
    {
        [OperationContract]
        string GetData(int value);

        [OperationContract]
        CompositeType GetDataUsingDataContract(CompositeType composite);
    }
}
