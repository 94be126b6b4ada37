#pragma warning disable 1591

namespace WinComeleo.winComeleoVersions {
    using System;
    using System.ServiceModel;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="winComeleoVersions.IwinComeleoVersions")]
    public interface IwinComeleoVersions {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IwinComeleoVersions/createWinComeleoVersion", ReplyAction="http://tempuri.org/IwinComeleoVersions/createWinComeleoVersionResponse")]
        bool createWinComeleoVersion(System.DateTime VersionDate, string strWinComeleoVersionP, WinComeleo.winComeleoVersions.FileData fileDataP);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IwinComeleoVersions/createWinComeleoVersion", ReplyAction="http://tempuri.org/IwinComeleoVersions/createWinComeleoVersionResponse")]
        System.Threading.Tasks.Task<bool> createWinComeleoVersionAsync(System.DateTime VersionDate, string strWinComeleoVersionP, WinComeleo.winComeleoVersions.FileData fileDataP);
        
        // CODEGEN: Generating message contract since the operation CheckWinComeleoUpdate is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IwinComeleoVersions/CheckWinComeleoUpdate", ReplyAction="http://tempuri.org/IwinComeleoVersions/CheckWinComeleoUpdateResponse")]
        WinComeleo.winComeleoVersions.CheckWinComeleoUpdateResponse CheckWinComeleoUpdate(WinComeleo.winComeleoVersions.CheckWinComeleoUpdateRequest request);

        // CODEGEN: Generating message contract since the operation CheckWinComeleoUpdate is neither RPC nor document wrapped.
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IwinComeleoVersions/CheckWinComeleoUpdate", ReplyAction="http://tempuri.org/IwinComeleoVersions/CheckWinComeleoUpdateResponse")]
        System.Threading.Tasks.Task<WinComeleo.winComeleoVersions.CheckWinComeleoUpdateResponse> CheckWinComeleoUpdateAsync(WinComeleo.winComeleoVersions.CheckWinComeleoUpdateRequest request);

        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IwinComeleoVersions/GetWinComeleoFile", ReplyAction="http://tempuri.org/IwinComeleoVersions/GetWinComeleoFileResponse")]
        WinComeleo.winComeleoVersions.FileData GetWinComeleoFile(string strFileNameP);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IwinComeleoVersions/GetWinComeleoFile", ReplyAction="http://tempuri.org/IwinComeleoVersions/GetWinComeleoFileResponse")]
        System.Threading.Tasks.Task<WinComeleo.winComeleoVersions.FileData> GetWinComeleoFileAsync(string strFileNameP);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IwinComeleoVersions/sendWinComeleoLog", ReplyAction="http://tempuri.org/IwinComeleoVersions/sendWinComeleoLogResponse")]
        bool sendWinComeleoLog(string strEmailAddressP, string strKundeP, string strBenutzerP, string strVersionP, System.IO.MemoryStream[] lstAttachementsP);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IwinComeleoVersions/sendWinComeleoLog", ReplyAction="http://tempuri.org/IwinComeleoVersions/sendWinComeleoLogResponse")]
        System.Threading.Tasks.Task<bool> sendWinComeleoLogAsync(string strEmailAddressP, string strKundeP, string strBenutzerP, string strVersionP, System.IO.MemoryStream[] lstAttachementsP);
    }
}

#pragma warning restore 1591
