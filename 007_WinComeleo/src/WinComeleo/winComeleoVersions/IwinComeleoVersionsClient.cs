#pragma warning disable 1591

namespace WinComeleo.winComeleoVersions {
    using System.Runtime.Serialization;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="FileData", Namespace="http://schemas.datacontract.org/2004/07/cswincomversions")]
    [System.SerializableAttribute()]
    public partial class FileData : object {
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private byte[] ContentsField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NameField;
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte[] Contents {
            get {
                return this.ContentsField;
            }
            set {
                this.ContentsField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                this.NameField = value;
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(WrapperName="CheckWinComeleoUpdate", WrapperNamespace="http://tempuri.org/", IsWrapped=true)]
    public partial class CheckWinComeleoUpdateRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=0)]
        public string strVersionIDP;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=1)]
        public string strKundeP;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=2)]
        public string[] strArrFilelistP;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=3)]
        public string strUpdateFolderP;
        
        public CheckWinComeleoUpdateRequest() {
        }
        
        public CheckWinComeleoUpdateRequest(string strVersionIDP, string strKundeP, string[] strArrFilelistP, string strUpdateFolderP) {
            this.strVersionIDP = strVersionIDP;
            this.strKundeP = strKundeP;
            this.strArrFilelistP = strArrFilelistP;
            this.strUpdateFolderP = strUpdateFolderP;
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(WrapperName="CheckWinComeleoUpdateResponse", WrapperNamespace="http://tempuri.org/", IsWrapped=true)]
    public partial class CheckWinComeleoUpdateResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=0)]
        public string CheckWinComeleoUpdateResult;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=1)]
        public string[] strArrFilelistP;
        
        [System.ServiceModel.MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=2)]
        public string strUpdateFolderP;
        
        public CheckWinComeleoUpdateResponse() {
        }
        
        public CheckWinComeleoUpdateResponse(string CheckWinComeleoUpdateResult, string[] strArrFilelistP, string strUpdateFolderP) {
            this.CheckWinComeleoUpdateResult = CheckWinComeleoUpdateResult;
            this.strArrFilelistP = strArrFilelistP;
            this.strUpdateFolderP = strUpdateFolderP;
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class IwinComeleoVersionsClient : System.ServiceModel.ClientBase<WinComeleo.winComeleoVersions.IwinComeleoVersions>, WinComeleo.winComeleoVersions.IwinComeleoVersions {
        
        public IwinComeleoVersionsClient() {
        }
        
        public bool createWinComeleoVersion(System.DateTime VersionDate, string strWinComeleoVersionP, WinComeleo.winComeleoVersions.FileData fileDataP) {
            return base.Channel.createWinComeleoVersion(VersionDate, strWinComeleoVersionP, fileDataP);
        }
        
        public System.Threading.Tasks.Task<bool> createWinComeleoVersionAsync(System.DateTime VersionDate, string strWinComeleoVersionP, WinComeleo.winComeleoVersions.FileData fileDataP) {
            return base.Channel.createWinComeleoVersionAsync(VersionDate, strWinComeleoVersionP, fileDataP);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        WinComeleo.winComeleoVersions.CheckWinComeleoUpdateResponse WinComeleo.winComeleoVersions.IwinComeleoVersions.CheckWinComeleoUpdate(WinComeleo.winComeleoVersions.CheckWinComeleoUpdateRequest request) {
            return base.Channel.CheckWinComeleoUpdate(request);
        }
        
        public string CheckWinComeleoUpdate(string strVersionIDP, string strKundeP, ref string[] strArrFilelistP, ref string strUpdateFolderP) {
            WinComeleo.winComeleoVersions.CheckWinComeleoUpdateRequest inValue = new WinComeleo.winComeleoVersions.CheckWinComeleoUpdateRequest();
            inValue.strVersionIDP = strVersionIDP;
            inValue.strKundeP = strKundeP;
            inValue.strArrFilelistP = strArrFilelistP;
            inValue.strUpdateFolderP = strUpdateFolderP;
            WinComeleo.winComeleoVersions.CheckWinComeleoUpdateResponse retVal = ((WinComeleo.winComeleoVersions.IwinComeleoVersions)(this)).CheckWinComeleoUpdate(inValue);
            strArrFilelistP = retVal.strArrFilelistP;
            strUpdateFolderP = retVal.strUpdateFolderP;
            return retVal.CheckWinComeleoUpdateResult;
        }
        
        public System.Threading.Tasks.Task<WinComeleo.winComeleoVersions.CheckWinComeleoUpdateResponse> CheckWinComeleoUpdateAsync(WinComeleo.winComeleoVersions.CheckWinComeleoUpdateRequest request) {
            return base.Channel.CheckWinComeleoUpdateAsync(request);
        }
        
        public WinComeleo.winComeleoVersions.FileData GetWinComeleoFile(string strFileNameP) {
            return base.Channel.GetWinComeleoFile(strFileNameP);
        }
        
        public System.Threading.Tasks.Task<WinComeleo.winComeleoVersions.FileData> GetWinComeleoFileAsync(string strFileNameP) {
            return base.Channel.GetWinComeleoFileAsync(strFileNameP);
        }
        
        public bool sendWinComeleoLog(string strEmailAddressP, string strKundeP, string strBenutzerP, string strVersionP, System.IO.MemoryStream[] lstAttachementsP) {
            return base.Channel.sendWinComeleoLog(strEmailAddressP, strKundeP, strBenutzerP, strVersionP, lstAttachementsP);
        }
        
        public System.Threading.Tasks.Task<bool> sendWinComeleoLogAsync(string strEmailAddressP, string strKundeP, string strBenutzerP, string strVersionP, System.IO.MemoryStream[] lstAttachementsP) {
            return base.Channel.sendWinComeleoLogAsync(strEmailAddressP, strKundeP, strBenutzerP, strVersionP, lstAttachementsP);
        }
    }
}

#pragma warning restore 1591
