/*
 * WCF contract that returns an asset file as a Stream by integer id, plus a Test operation.
 */
using System.IO;
using System.ServiceModel;
using Elvetix.Core;


namespace Elvetix.Contracts.Services {
	[ServiceContract(Namespace = "urn:brivobex:intra:svcs")]
	public interface IIntraStreamService {
		[OperationContract]
		Stream GetAssetFile(int id);

		[OperationContract]
		void Test(int id);
	}
}
