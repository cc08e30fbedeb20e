namespace TelreTo.com.welretec.hubfe {
    [System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.7.3062.0")]
    [System.Diagnostics.DebuggerStepThrough]
    [System.ComponentModel.DesignerCategory("code")]
    [System.Web.Services.WebServiceBinding(Name = "SolutionDOC_HubSoap", Namespace = "http://tempuri.org/")]
    public partial class SolutionDOC_Hub : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/ContattoHub", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ContattoHub() {
            object[] results = this.Invoke("ContattoHub", new object[0]);
            return ((string)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/CheckClienteFatturaPA", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string CheckClienteFatturaPA(string customerCode, [System.Xml.Serialization.XmlElement(DataType = "base64Binary")] byte[] password) {
            object[] results = this.Invoke("CheckClienteFatturaPA", new object[] {
                        customerCode,
                        password});
            return ((string)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/GetNomeFileZipFatturaPA", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string GetNomeFileZipFatturaPA(string customerCode, [System.Xml.Serialization.XmlElement(DataType = "base64Binary")] byte[] password) {
            object[] results = this.Invoke("GetNomeFileZipFatturaPA", new object[] {
                        customerCode,
                        password});
            return ((string)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/UploadFileFatturaPA", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string UploadFileFatturaPA(string customerCode, [System.Xml.Serialization.XmlElement(DataType = "base64Binary")] byte[] password, string fileName, [System.Xml.Serialization.XmlElement(DataType = "base64Binary")] byte[] buffer, long offset) {
            object[] results = this.Invoke("UploadFileFatturaPA", new object[] {
                        customerCode,
                        password,
                        fileName,
                        buffer,
                        offset});
            return ((string)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/GetElectronicInvoiceOutcomes", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public ElectronicInvoiceOutcomeResponse GetElectronicInvoiceOutcomes(Auth auth, ElectronicInvoiceOutcomeFilter filter) {
            object[] results = this.Invoke("GetElectronicInvoiceOutcomes", new object[] {
                        auth,
                        filter});
            return ((ElectronicInvoiceOutcomeResponse)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethod("http://tempuri.org/SendElectronicInvoice", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public SendInvoiceResponse SendElectronicInvoice(Auth auth, SendInvoice sendInvoice) {
            object[] results = this.Invoke("SendElectronicInvoice", new object[] {
                        auth,
                        sendInvoice});
            return ((SendInvoiceResponse)(results[0]));
        }
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Diagnostics.DebuggerStepThrough]
    [System.ComponentModel.DesignerCategory("code")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public partial class Auth {
        
        private string customerCodeField;
        
        private byte[] passwordField;
        
        public string CustomerCode {
            get {
                return this.customerCodeField;
            }
            set {
                this.customerCodeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] Password {
            get {
                return this.passwordField;
            }
            set {
                this.passwordField = value;
            }
        }
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Diagnostics.DebuggerStepThrough]
    [System.ComponentModel.DesignerCategory("code")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public partial class SendInvoice {
        
        private string filenameField;
        
        private bool toSignField;
        
        private Info paramInfoField;
        
        private SendEmail paramEmailField;
        
        public string Filename {
            get {
                return this.filenameField;
            }
            set {
                this.filenameField = value;
            }
        }
        
        public bool ToSign {
            get {
                return this.toSignField;
            }
            set {
                this.toSignField = value;
            }
        }
        
        public Info paramInfo {
            get {
                return this.paramInfoField;
            }
            set {
                this.paramInfoField = value;
            }
        }
        
        public SendEmail paramEmail {
            get {
                return this.paramEmailField;
            }
            set {
                this.paramEmailField = value;
            }
        }
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Diagnostics.DebuggerStepThrough]
    [System.ComponentModel.DesignerCategory("code")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public partial class Info {
        
        private string idUserField;
        
        private string fiscalCodeField;
        
        private string applicationField;
        
        public string IdUser {
            get {
                return this.idUserField;
            }
            set {
                this.idUserField = value;
            }
        }
        
        public string FiscalCode {
            get {
                return this.fiscalCodeField;
            }
            set {
                this.fiscalCodeField = value;
            }
        }
        
        public string Application {
            get {
                return this.applicationField;
            }
            set {
                this.applicationField = value;
            }
        }
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Diagnostics.DebuggerStepThrough]
    [System.ComponentModel.DesignerCategory("code")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public partial class SendEmail {
        
        private bool sendField;
        
        private string[] addressField;
        
        public bool Send {
            get {
                return this.sendField;
            }
            set {
                this.sendField = value;
            }
        }
        
        public string[] Address {
            get {
                return this.addressField;
            }
            set {
                this.addressField = value;
            }
        }
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Diagnostics.DebuggerStepThrough]
    [System.ComponentModel.DesignerCategory("code")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public partial class SendInvoiceResponse {
        
        private ResultCode resultCodeField;
        
        private string resultMessageField;
        
        private long idSdiField;
        
        private System.DateTime dateSdiField;
        
        private StatusEmail statusEmailField;
        
        public ResultCode ResultCode {
            get {
                return this.resultCodeField;
            }
            set {
                this.resultCodeField = value;
            }
        }
        
        public string ResultMessage {
            get {
                return this.resultMessageField;
            }
            set {
                this.resultMessageField = value;
            }
        }
        
        public long IdSdi {
            get {
                return this.idSdiField;
            }
            set {
                this.idSdiField = value;
            }
        }
        
        public System.DateTime DateSdi {
            get {
                return this.dateSdiField;
            }
            set {
                this.dateSdiField = value;
            }
        }
        
        public StatusEmail StatusEmail {
            get {
                return this.statusEmailField;
            }
            set {
                this.statusEmailField = value;
            }
        }
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public enum ResultCode {
        
        Success,
        
        Error,
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public enum StatusEmail {
        
        None,
        
        Sent,
        
        Error,
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Diagnostics.DebuggerStepThrough]
    [System.ComponentModel.DesignerCategory("code")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public partial class ElectronicInvoiceOutcomeFilter {
        
        private long idSdiField;
        
        private bool dataFullOutcomesField;
        
        public long IdSdi {
            get {
                return this.idSdiField;
            }
            set {
                this.idSdiField = value;
            }
        }
        
        public bool DataFullOutcomes {
            get {
                return this.dataFullOutcomesField;
            }
            set {
                this.dataFullOutcomesField = value;
            }
        }
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Diagnostics.DebuggerStepThrough]
    [System.ComponentModel.DesignerCategory("code")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public partial class ElectronicInvoiceOutcomeResponse {
        
        private ResultCode resultCodeField;
        
        private string resultMessageField;
        
        private ElectronicInvoiceOutcome[] electronicInvoiceOutcomesField;
        
        public ResultCode ResultCode {
            get {
                return this.resultCodeField;
            }
            set {
                this.resultCodeField = value;
            }
        }
        
        public string ResultMessage {
            get {
                return this.resultMessageField;
            }
            set {
                this.resultMessageField = value;
            }
        }
        
        public ElectronicInvoiceOutcome[] ElectronicInvoiceOutcomes {
            get {
                return this.electronicInvoiceOutcomesField;
            }
            set {
                this.electronicInvoiceOutcomesField = value;
            }
        }
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Diagnostics.DebuggerStepThrough]
    [System.ComponentModel.DesignerCategory("code")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public partial class ElectronicInvoiceOutcome {
        
        private TipoMessaggio tipoMessaggioField;
        
        public TipoMessaggio TipoMessaggio {
            get {
                return this.tipoMessaggioField;
            }
            set {
                this.tipoMessaggioField = value;
            }
        }
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public enum TipoMessaggio {
        
        RC,
        
        NS,
        
        NE_ACCETTAZIONE,
        
        NE_RIFIUTO,
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public enum TipoDocumento {
    }
    
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public enum StatoArchiviazione {
    }
}
