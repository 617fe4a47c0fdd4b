namespace DMPLibrary.SoapService {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="urn:hl7-org:v3")]
    public class PRPA_IN201314UV02 : PRPA_IN201314UV02MCCI_MT000100UV01Message {
        
        private string iTSVersionField;
        
        /// <remarks/>
        public PRPA_IN201314UV02() {
            this.iTSVersionField = "XML_1.0";
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string ITSVersion {
            get {
                return this.iTSVersionField;
            }
            set {
                this.iTSVersionField = value;
            }
        }
    }
}
