namespace DMPLibrary.PatientCertifService
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    using DMPLibrary.SoapService;

    [GeneratedCodeAttribute("System.Web.Services", "4.6.1099.0")]
    [DebuggerStepThroughAttribute()]
    [DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="PatientCertificationEndPointImplServiceSoapBinding", Namespace="urn:si-dmp-patients")]
    [XmlIncludeAttribute(typeof(WebServiceResponse))]
    public class PatientCertificationEndPointImplService : System.Web.Services.Protocols.SoapHttpClientProtocol {
    	
        public System.Web.Services.Protocols.SoapUnknownHeader[] vihf;
        
        public void defineVihf(System.Web.Services.Protocols.SoapUnknownHeader[] vihf) {
            this.vihf = vihf;
        }
        
        private System.Threading.SendOrPostCallback identityCertificationOperationCompleted;
        
        private bool useDefaultCredentialsSetExplicitly;
        
        public PatientCertificationEndPointImplService()
        {
            this.Url = SoapServiceBase.DMP_Domain + "/patientCertif";
            this.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12;
            if ((this.IsLocalFileSystemWebService(this.Url) == true))
            {
                this.UseDefaultCredentials = true;
                this.useDefaultCredentialsSetExplicitly = false;
            }
            else
            {
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public new string Url {
            get {
                return base.Url;
            }
            set {
                if ((((this.IsLocalFileSystemWebService(base.Url) == true) 
                            && (this.useDefaultCredentialsSetExplicitly == false)) 
                            && (this.IsLocalFileSystemWebService(value) == false))) {
                    base.UseDefaultCredentials = false;
                }
                base.Url = value;
            }
        }
        
        public new bool UseDefaultCredentials {
            get {
                return base.UseDefaultCredentials;
            }
            set {
                base.UseDefaultCredentials = value;
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public event identityCertificationCompletedEventHandler identityCertificationCompleted;
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("vihf", Direction=System.Web.Services.Protocols.SoapHeaderDirection.InOut)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace="urn:si-dmp-patients", ResponseNamespace="urn:si-dmp-patients", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("output")]
        public PatientCertificationResponse identityCertification(string nirOD, string dateNaissance, int rangNaissance, string nirIndividu) {
            object[] results = this.Invoke("identityCertification", new object[] {
                        nirOD,
                        dateNaissance,
                        rangNaissance,
                        nirIndividu});
            return ((PatientCertificationResponse)(results[0]));
        }
        
        public void identityCertificationAsync(string nirOD, string dateNaissance, int rangNaissance, string nirIndividu) {
            this.identityCertificationAsync(nirOD, dateNaissance, rangNaissance, nirIndividu, null);
        }
        
        public void identityCertificationAsync(string nirOD, string dateNaissance, int rangNaissance, string nirIndividu, object userState) {
            if ((this.identityCertificationOperationCompleted == null)) {
                this.identityCertificationOperationCompleted = new System.Threading.SendOrPostCallback(this.OnidentityCertificationOperationCompleted);
            }
            this.InvokeAsync("identityCertification", new object[] {
                        nirOD,
                        dateNaissance,
                        rangNaissance,
                        nirIndividu}, this.identityCertificationOperationCompleted, userState);
        }
        
        private void OnidentityCertificationOperationCompleted(object arg) {
            if ((this.identityCertificationCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.identityCertificationCompleted(this, new identityCertificationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        public new void CancelAsync(object userState) {
            base.CancelAsync(userState);
        }
        
        private bool IsLocalFileSystemWebService(string url) {
            if (((url == null) 
                        || (url == string.Empty))) {
                return false;
            }
            System.Uri wsUri = new System.Uri(url);
            if (((wsUri.Port >= 1024) 
                        && (string.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) == 0))) {
                return true;
            }
            return false;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1099.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:si-dmp-patients")]
    public class PatientCertificationResponse : WebServiceResponse {
        
        private string nirIndividuField;
        
        private string prenomField;
        
        private string nomUsuelField;
        
        private string nomPatronymiqueField;
        
        private string dateNaissanceField;
        
        public string nirIndividu {
            get {
                return this.nirIndividuField;
            }
            set {
                this.nirIndividuField = value;
            }
        }
        
        public string prenom {
            get {
                return this.prenomField;
            }
            set {
                this.prenomField = value;
            }
        }
        
        public string nomUsuel {
            get {
                return this.nomUsuelField;
            }
            set {
                this.nomUsuelField = value;
            }
        }
        
        public string nomPatronymique {
            get {
                return this.nomPatronymiqueField;
            }
            set {
                this.nomPatronymiqueField = value;
            }
        }
        
        public string dateNaissance {
            get {
                return this.dateNaissanceField;
            }
            set {
                this.dateNaissanceField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1099.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:si-dmp-patients")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PatientCertificationResponse))]
    public class WebServiceResponse {
        
        private string statusField;
        
        private string contextField;
        
        public string status {
            get {
                return this.statusField;
            }
            set {
                this.statusField = value;
            }
        }
        
        public string context {
            get {
                return this.contextField;
            }
            set {
                this.contextField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1099.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class identityCertificationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal identityCertificationCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public PatientCertificationResponse Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((PatientCertificationResponse)(this.results[0]));
            }
        }
    }
}
