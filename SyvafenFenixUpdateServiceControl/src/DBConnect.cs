namespace Syvafen.Fenix.UpdateServiceControl
{
    using System.Xml.Serialization;
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public class DBConnect {
        
        private string connectStringField;

        private string dbLoginField;

        private string dbPwdField;

        private string uLoginField;

        private string uPwdField;

        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string ConnectString {
            get {
                return this.connectStringField;
            }
            set {
                this.connectStringField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string DbLogin {
            get {
                return this.dbLoginField;
            }
            set {
                this.dbLoginField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string DbPwd {
            get {
                return this.dbPwdField;
            }
            set {
                this.dbPwdField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string ULogin {
            get {
                return this.uLoginField;
            }
            set {
                this.uLoginField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string UPwd {
            get {
                return this.uPwdField;
            }
            set {
                this.uPwdField = value;
            }
        }
    }
}
