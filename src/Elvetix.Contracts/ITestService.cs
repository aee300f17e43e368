/*
 * WCF test contracts and namespace constants. ITestService requires sessions, so WCF rejects a
 * binding that cannot keep them. DoNothing and GetNewAsset declare ServerAuthenticationException
 * as a fault they may return, and GetDataSet returns an ADO.NET DataSet. ITestService2 uses
 * default contract settings, and NamespaceConstants holds URN strings under one base, visible only
 * inside this assembly.
 */
using System.Data;
using System.ServiceModel;
using Elvetix.Contracts.Data.Asset;
using Elvetix.Contracts.Data.Security;

namespace Elvetix.Contracts
{
    [ServiceContract(Namespace = "urn:brivobex:intra:svc:test1", 
        SessionMode = SessionMode.Required)]
    public interface ITestService
    {
        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        void DoNothing();

        [OperationContract]
        [FaultContract(typeof(ServerAuthenticationException))]
        AssetRecord GetNewAsset(string assetID);

        [OperationContract]
        DataSet GetDataSet();
    }

    [ServiceContract]
    public interface ITestService2
    {
        [OperationContract]
        void DoNothing2();
    }

    internal static class NamespaceConstants
    {
        public const string Base = "urn:brivobex:intra";
        public const string Faults = "urn:brivobex:intra:faults";
        public const string FaultsSecurity = "urn:brivobex:intra:faults:scr";
        public const string Services = "urn:brivobex:intra:svcs";
        public const string Data = "urn:brivobex:intra:data";

    }
}
