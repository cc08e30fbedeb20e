namespace TelreTo.com.welretec.hubfe {
    [System.Serializable]
    [System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.7.3062.0")]
    [System.Diagnostics.DebuggerStepThrough]
    [System.ComponentModel.DesignerCategory("code")]
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public partial class ElectronicInvoiceLegalStorageStatus {
        
        private string idField;
        
        private TipoDocumento tipoDocumentoField;
        
        private long idSdiField;
        
        private System.Nullable<long> idSdiEsitoField;
        
        private System.DateTime dataSdiField;
        
        private string nomeFileField;
        
        private string descrizioneField;
        
        private string idPdVField;
        
        private System.Nullable<System.DateTime> dataPdVField;
        
        private string idRdVField;
        
        private System.Nullable<System.DateTime> dataRdVField;
        
        private System.Nullable<System.DateTime> dataPdAField;
        
        private StatoArchiviazione statoConservazioneField;
        
        public string Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public TipoDocumento TipoDocumento {
            get {
                return this.tipoDocumentoField;
            }
            set {
                this.tipoDocumentoField = value;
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
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<long> IdSdiEsito {
            get {
                return this.idSdiEsitoField;
            }
            set {
                this.idSdiEsitoField = value;
            }
        }
        
        public System.DateTime DataSdi {
            get {
                return this.dataSdiField;
            }
            set {
                this.dataSdiField = value;
            }
        }
        
        public string NomeFile {
            get {
                return this.nomeFileField;
            }
            set {
                this.nomeFileField = value;
            }
        }
        
        public string Descrizione {
            get {
                return this.descrizioneField;
            }
            set {
                this.descrizioneField = value;
            }
        }
        
        public string IdPdV {
            get {
                return this.idPdVField;
            }
            set {
                this.idPdVField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> DataPdV {
            get {
                return this.dataPdVField;
            }
            set {
                this.dataPdVField = value;
            }
        }
        
        public string IdRdV {
            get {
                return this.idRdVField;
            }
            set {
                this.idRdVField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> DataRdV {
            get {
                return this.dataRdVField;
            }
            set {
                this.dataRdVField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public System.Nullable<System.DateTime> DataPdA {
            get {
                return this.dataPdAField;
            }
            set {
                this.dataPdAField = value;
            }
        }
        
        public StatoArchiviazione StatoConservazione {
            get {
                return this.statoConservazioneField;
            }
            set {
                this.statoConservazioneField = value;
            }
        }
    }
}
