namespace DMPLibrary.Properties {
    
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "14.0.0.0")]
    internal sealed class Settings : global::System.Configuration.ApplicationSettingsBase {
        
        /// <summary>
        /// One shared settings instance, wrapped by Synchronized so concurrent threads can read and
        /// write it.
        /// </summary>
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));
        
        public static Settings Default {
            get {
                return defaultInstance;
            }
        }

        /// <summary>The PKCS#12 file holding the software certificate (with its key) and its authorities.</summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("certificat.p12")]
        public string CheminCertificat {
            get {
                return ((string)(this["CheminCertificat"]));
            }
            set {
                this["CheminCertificat"] = value;
            }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("")]
        public string MotDePasseCertificat {
            get {
                return ((string)(this["MotDePasseCertificat"]));
            }
            set {
                this["MotDePasseCertificat"] = value;
            }
        }

        /// <summary>
        /// A PEM file of the authorities above the certificate, read when it exists (Mono's PKCS#12
        /// import keeps only the certificate that has the key).
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("autorites.pem")]
        public string CheminAutorites {
            get {
                return ((string)(this["CheminAutorites"]));
            }
            set {
                this["CheminAutorites"] = value;
            }
        }

        /// <summary>The XML file Load_XML reads the patient and the caller's settings from.</summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("patient.xml")]
        public string CheminPatientXML {
            get {
                return ((string)(this["CheminPatientXML"]));
            }
            set {
                this["CheminPatientXML"] = value;
            }
        }
    }
}
