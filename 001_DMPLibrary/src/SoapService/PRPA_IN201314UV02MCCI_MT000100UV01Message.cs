namespace DMPLibrary.SoapService {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="PRPA_IN201314UV02.MCCI_MT000100UV01.Message", Namespace="urn:hl7-org:v3")]
    public class PRPA_IN201314UV02MCCI_MT000100UV01Message {
        
        private CS[] realmCodeField;
        
        private II typeIdField;
        
        private II[] templateIdField;
        
        private II idField;
        
        private TS creationTimeField;
        
        private ST securityTextField;
        
        private CS versionCodeField;
        
        private II interactionIdField;
        
        private II[] profileIdField;
        
        private CS processingCodeField;
        
        private CS processingModeCodeField;
        
        private CS acceptAckCodeField;
        
        private INT sequenceNumberField;
        
        private ED[] attachmentTextField;
        
        private MCCI_MT000100UV01Receiver[] receiverField;
        
        private MCCI_MT000100UV01RespondTo[] respondToField;
        
        private MCCI_MT000100UV01Sender senderField;
        
        private MCCI_MT000100UV01AttentionLine[] attentionLineField;
        
        private PRPA_IN201314UV02MFMI_MT700721UV01ControlActProcess controlActProcessField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("realmCode")]
        public CS[] realmCode {
            get {
                return this.realmCodeField;
            }
            set {
                this.realmCodeField = value;
            }
        }
        
        /// <remarks/>
        public II typeId {
            get {
                return this.typeIdField;
            }
            set {
                this.typeIdField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("templateId")]
        public II[] templateId {
            get {
                return this.templateIdField;
            }
            set {
                this.templateIdField = value;
            }
        }
        
        /// <remarks/>
        public II id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        /// <remarks/>
        public TS creationTime {
            get {
                return this.creationTimeField;
            }
            set {
                this.creationTimeField = value;
            }
        }
        
        /// <remarks/>
        public ST securityText {
            get {
                return this.securityTextField;
            }
            set {
                this.securityTextField = value;
            }
        }
        
        /// <remarks/>
        public CS versionCode {
            get {
                return this.versionCodeField;
            }
            set {
                this.versionCodeField = value;
            }
        }
        
        /// <remarks/>
        public II interactionId {
            get {
                return this.interactionIdField;
            }
            set {
                this.interactionIdField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("profileId")]
        public II[] profileId {
            get {
                return this.profileIdField;
            }
            set {
                this.profileIdField = value;
            }
        }
        
        /// <remarks/>
        public CS processingCode {
            get {
                return this.processingCodeField;
            }
            set {
                this.processingCodeField = value;
            }
        }
        
        /// <remarks/>
        public CS processingModeCode {
            get {
                return this.processingModeCodeField;
            }
            set {
                this.processingModeCodeField = value;
            }
        }
        
        /// <remarks/>
        public CS acceptAckCode {
            get {
                return this.acceptAckCodeField;
            }
            set {
                this.acceptAckCodeField = value;
            }
        }
        
        /// <remarks/>
        public INT sequenceNumber {
            get {
                return this.sequenceNumberField;
            }
            set {
                this.sequenceNumberField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("attachmentText")]
        public ED[] attachmentText {
            get {
                return this.attachmentTextField;
            }
            set {
                this.attachmentTextField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("receiver")]
        public MCCI_MT000100UV01Receiver[] receiver {
            get {
                return this.receiverField;
            }
            set {
                this.receiverField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("respondTo", IsNullable=true)]
        public MCCI_MT000100UV01RespondTo[] respondTo {
            get {
                return this.respondToField;
            }
            set {
                this.respondToField = value;
            }
        }
        
        /// <remarks/>
        public MCCI_MT000100UV01Sender sender {
            get {
                return this.senderField;
            }
            set {
                this.senderField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("attentionLine", IsNullable=true)]
        public MCCI_MT000100UV01AttentionLine[] attentionLine {
            get {
                return this.attentionLineField;
            }
            set {
                this.attentionLineField = value;
            }
        }
        
        /// <remarks/>
        public PRPA_IN201314UV02MFMI_MT700721UV01ControlActProcess controlActProcess {
            get {
                return this.controlActProcessField;
            }
            set {
                this.controlActProcessField = value;
            }
        }
    }
}
