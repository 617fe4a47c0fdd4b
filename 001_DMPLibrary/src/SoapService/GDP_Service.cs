namespace DMPLibrary.SoapService {
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="GDP_Binding_Soap12", Namespace="asip:ci-sis:gdp:2010")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PRPA_IN201308UV02MCCI_MT000300UV01Message))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PRPA_IN201307UV02MCCI_MT000100UV01Message))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PRPA_IN201313UV02MCCI_MT000300UV01Message))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PRPA_IN201312UV02MCCI_MT000300UV01Message))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PRPA_IN201311UV02MCCI_MT000100UV01Message))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PRPA_IN201316UV02MCCI_MT000300UV01Message))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PRPA_IN201315UV02MCCI_MT000300UV01Message))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PRPA_IN201314UV02MCCI_MT000100UV01Message))]
    public class GDP_Service : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        public SoapUnknownHeader[] vihf;

        private System.Threading.SendOrPostCallback PatientRevise_PRPA_IN201314UV02OperationCompleted;
        
        private System.Threading.SendOrPostCallback PatientAdd_PRPA_IN201311UV02OperationCompleted;
        
        private System.Threading.SendOrPostCallback PatientGetDemographics_PRPA_IN201307UV02OperationCompleted;
        
        private bool useDefaultCredentialsSetExplicitly;

        public void defineVihf(SoapUnknownHeader[] vihf) {
            this.vihf = vihf;
        }

        public GDP_Service() {            
            this.Url = SoapServiceBase.DMP_Domain + "/patients";
            this.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12;
            if ((this.IsLocalFileSystemWebService(this.Url) == true)) {
                this.UseDefaultCredentials = true;
                this.useDefaultCredentialsSetExplicitly = false;
            }
            else {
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
        
        /// <remarks/>
        public event PatientRevise_PRPA_IN201314UV02CompletedEventHandler PatientRevise_PRPA_IN201314UV02Completed;
        
        /// <remarks/>
        public event PatientAdd_PRPA_IN201311UV02CompletedEventHandler PatientAdd_PRPA_IN201311UV02Completed;
        
        /// <remarks/>
        public event PatientGetDemographics_PRPA_IN201307UV02CompletedEventHandler PatientGetDemographics_PRPA_IN201307UV02Completed;

        /// <remarks/>
        [System.Web.Services.Protocols.SoapHeaderAttribute("vihf", Direction=System.Web.Services.Protocols.SoapHeaderDirection.InOut)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:hl7-org:v3:PRPA_IN201314UV02", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Bare)]
        [return: System.Xml.Serialization.XmlElementAttribute("PRPA_IN201314UV02_Response", Namespace="asip:ci-sis:gdp:2010")]
        public PRPA_IN201314UV02_ResponseType PatientRevise_PRPA_IN201314UV02([System.Xml.Serialization.XmlElementAttribute(Namespace="urn:hl7-org:v3")] PRPA_IN201314UV02 PRPA_IN201314UV02) {
            object[] results = this.Invoke("PatientRevise_PRPA_IN201314UV02", new object[] {
                        PRPA_IN201314UV02});
            return ((PRPA_IN201314UV02_ResponseType)(results[0]));
        }
        
        /// <remarks/>
        public void PatientRevise_PRPA_IN201314UV02Async(PRPA_IN201314UV02 PRPA_IN201314UV02) {
            this.PatientRevise_PRPA_IN201314UV02Async(PRPA_IN201314UV02, null);
        }
        
        /// <remarks/>
        public void PatientRevise_PRPA_IN201314UV02Async(PRPA_IN201314UV02 PRPA_IN201314UV02, object userState) {
            if ((this.PatientRevise_PRPA_IN201314UV02OperationCompleted == null)) {
                this.PatientRevise_PRPA_IN201314UV02OperationCompleted = new System.Threading.SendOrPostCallback(this.OnPatientRevise_PRPA_IN201314UV02OperationCompleted);
            }
            this.InvokeAsync("PatientRevise_PRPA_IN201314UV02", new object[] {
                        PRPA_IN201314UV02}, this.PatientRevise_PRPA_IN201314UV02OperationCompleted, userState);
        }
        
        private void OnPatientRevise_PRPA_IN201314UV02OperationCompleted(object arg) {
            if ((this.PatientRevise_PRPA_IN201314UV02Completed != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.PatientRevise_PRPA_IN201314UV02Completed(this, new PatientRevise_PRPA_IN201314UV02CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapHeaderAttribute("vihf", Direction=System.Web.Services.Protocols.SoapHeaderDirection.InOut)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:hl7-org:v3:PRPA_IN201311UV02", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Bare)]
        [return: System.Xml.Serialization.XmlElementAttribute("PRPA_IN201311UV02_Response", Namespace="asip:ci-sis:gdp:2010")]
        public PRPA_IN201311UV02_ResponseType PatientAdd_PRPA_IN201311UV02([System.Xml.Serialization.XmlElementAttribute(Namespace="urn:hl7-org:v3")] PRPA_IN201311UV02 PRPA_IN201311UV02) {
            object[] results = this.Invoke("PatientAdd_PRPA_IN201311UV02", new object[] {
                        PRPA_IN201311UV02});
            return ((PRPA_IN201311UV02_ResponseType)(results[0]));
        }
        
        /// <remarks/>
        public void PatientAdd_PRPA_IN201311UV02Async(PRPA_IN201311UV02 PRPA_IN201311UV02) {
            this.PatientAdd_PRPA_IN201311UV02Async(PRPA_IN201311UV02, null);
        }

        public void PatientAdd_PRPA_IN201311UV02Async(PRPA_IN201311UV02 PRPA_IN201311UV02, object userState) {
            if ((this.PatientAdd_PRPA_IN201311UV02OperationCompleted == null)) {
                this.PatientAdd_PRPA_IN201311UV02OperationCompleted = new System.Threading.SendOrPostCallback(this.OnPatientAdd_PRPA_IN201311UV02OperationCompleted);
            }
            this.InvokeAsync("PatientAdd_PRPA_IN201311UV02", new object[] {
                        PRPA_IN201311UV02}, this.PatientAdd_PRPA_IN201311UV02OperationCompleted, userState);
        }

        private void OnPatientAdd_PRPA_IN201311UV02OperationCompleted(object arg) {
            if ((this.PatientAdd_PRPA_IN201311UV02Completed != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.PatientAdd_PRPA_IN201311UV02Completed(this, new PatientAdd_PRPA_IN201311UV02CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapHeaderAttribute("vihf", Direction=System.Web.Services.Protocols.SoapHeaderDirection.InOut)]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:hl7-org:v3:PRPA_IN201307UV02", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Bare)]
        [return: System.Xml.Serialization.XmlElementAttribute("PRPA_IN201308UV02", Namespace="urn:hl7-org:v3")]
        public PRPA_IN201308UV02 PatientGetDemographics_PRPA_IN201307UV02([System.Xml.Serialization.XmlElementAttribute(Namespace="urn:hl7-org:v3")] PRPA_IN201307UV02 PRPA_IN201307UV02) {
            object[] results = this.Invoke("PatientGetDemographics_PRPA_IN201307UV02", new object[] {
                        PRPA_IN201307UV02});
            return ((PRPA_IN201308UV02)(results[0]));
        }
        
        /// <remarks/>
        public void PatientGetDemographics_PRPA_IN201307UV02Async(PRPA_IN201307UV02 PRPA_IN201307UV02) {
            this.PatientGetDemographics_PRPA_IN201307UV02Async(PRPA_IN201307UV02, null);
        }
        
        /// <remarks/>
        public void PatientGetDemographics_PRPA_IN201307UV02Async(PRPA_IN201307UV02 PRPA_IN201307UV02, object userState) {
            if ((this.PatientGetDemographics_PRPA_IN201307UV02OperationCompleted == null)) {
                this.PatientGetDemographics_PRPA_IN201307UV02OperationCompleted = new System.Threading.SendOrPostCallback(this.OnPatientGetDemographics_PRPA_IN201307UV02OperationCompleted);
            }
            this.InvokeAsync("PatientGetDemographics_PRPA_IN201307UV02", new object[] {
                        PRPA_IN201307UV02}, this.PatientGetDemographics_PRPA_IN201307UV02OperationCompleted, userState);
        }
        
        private void OnPatientGetDemographics_PRPA_IN201307UV02OperationCompleted(object arg) {
            if ((this.PatientGetDemographics_PRPA_IN201307UV02Completed != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.PatientGetDemographics_PRPA_IN201307UV02Completed(this, new PatientGetDemographics_PRPA_IN201307UV02CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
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
}
