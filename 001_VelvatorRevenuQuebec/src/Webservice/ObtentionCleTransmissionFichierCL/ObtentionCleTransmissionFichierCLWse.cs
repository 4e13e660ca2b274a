namespace Velvator.RevenuQuebec.Webservice.ObtentionCleTransmissionFichierCL {
    using System.Xml.Serialization;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="BasicHttpBinding_IObtentionCleTransmissionFichierCL", Namespace="http://services.revenuquebec.ca/S301/11111100/ObtentionCleTransmissionFichierCL/")]
    public class ObtentionCleTransmissionFichierCLWse : Microsoft.Web.Services3.WebServicesClientProtocol {
        
        private ContexteSession contexteSessionValueField;
        
        public ContexteSession ContexteSessionValue {
            get {
                return this.contexteSessionValueField;
            }
            set {
                this.contexteSessionValueField = value;
            }
        }
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("ContexteSessionValue")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.revenuquebec.ca/S301/11111100/ObtentionCleTransmissionFichierCL/IObtentionCleTransmissionFichierCL/ObtenirCleTransmissionFichierCL", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Bare)]
        [return: System.Xml.Serialization.XmlElementAttribute("ObtentionCle_OUT", Namespace="http://services.revenuquebec.ca/S301/11111100/ObtentionCleTransmissionFichierCL/")]
        public ObtentionCle_OUT ObtenirCleTransmissionFichierCL([System.Xml.Serialization.XmlElementAttribute(Namespace="http://services.revenuquebec.ca/S301/11111100/ObtentionCleTransmissionFichierCL/")] ObtentionCle_IN ObtentionCle_IN) {
            object[] results = this.Invoke("ObtenirCleTransmissionFichierCL", new object[] {
                        ObtentionCle_IN});
            return ((ObtentionCle_OUT)(results[0]));
        }
    }
    
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://services.revenuquebec.ca/S301/11111100/ObtentionCleTransmissionFichierCL/", IsNullable=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.revenuquebec.ca/S301/11111100/ObtentionCleTransmissionFichierCL/")]
    public class ContexteSession : System.Web.Services.Protocols.SoapHeader {
        
        private string noTedField;
        
        private string noUsagerField;
        
        private string codeServiceField;
        
        private string noVersionServiceField;
        
        private string idPartenaireField;
        
        private string idLogicielField;
        
        private string noSerieLogicielField;
        
        public string NoTed {
            get {
                return this.noTedField;
            }
            set {
                this.noTedField = value;
            }
        }
        
        public string NoUsager {
            get {
                return this.noUsagerField;
            }
            set {
                this.noUsagerField = value;
            }
        }
        
        public string CodeService {
            get {
                return this.codeServiceField;
            }
            set {
                this.codeServiceField = value;
            }
        }
        
        public string NoVersionService {
            get {
                return this.noVersionServiceField;
            }
            set {
                this.noVersionServiceField = value;
            }
        }
        
        public string IdPartenaire {
            get {
                return this.idPartenaireField;
            }
            set {
                this.idPartenaireField = value;
            }
        }
        
        public string IdLogiciel {
            get {
                return this.idLogicielField;
            }
            set {
                this.idLogicielField = value;
            }
        }
        
        public string NoSerieLogiciel {
            get {
                return this.noSerieLogicielField;
            }
            set {
                this.noSerieLogicielField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.revenuquebec.ca/S301/11111100/ObtentionCleTransmissionFichierCL/")]
    public class ObtentionCle_IN {
        
        private InfoFichier infoFichierField;
        
        private ED400 eD400Field;
        
        public InfoFichier InfoFichier {
            get {
                return this.infoFichierField;
            }
            set {
                this.infoFichierField = value;
            }
        }
        
        public ED400 ED400 {
            get {
                return this.eD400Field;
            }
            set {
                this.eD400Field = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.revenuquebec.ca/S301/11111100/ObtentionCleTransmissionFichierCL/")]
    public class InfoFichier {
        
        private string nomFichierField;
        
        private string mD5FichierField;
        
        public string NomFichier {
            get {
                return this.nomFichierField;
            }
            set {
                this.nomFichierField = value;
            }
        }
        
        public string MD5Fichier {
            get {
                return this.mD5FichierField;
            }
            set {
                this.mD5FichierField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.revenuquebec.ca/S301/11111100/ObtentionCleTransmissionFichierCL/")]
    public class ED400 {
        
        private string anImpoField;
        
        private string nomPrepField;
        
        private string nomRessField;
        
        private string noPosteField;
        
        private string noPrepField;
        
        private string noTelField;
        
        private string typeEnvoiField;
        
        private string typeRelevField;
        
        public string AnImpo {
            get {
                return this.anImpoField;
            }
            set {
                this.anImpoField = value;
            }
        }
        
        public string NomPrep {
            get {
                return this.nomPrepField;
            }
            set {
                this.nomPrepField = value;
            }
        }
        
        public string NomRess {
            get {
                return this.nomRessField;
            }
            set {
                this.nomRessField = value;
            }
        }
        
        public string NoPoste {
            get {
                return this.noPosteField;
            }
            set {
                this.noPosteField = value;
            }
        }
        
        public string NoPrep {
            get {
                return this.noPrepField;
            }
            set {
                this.noPrepField = value;
            }
        }
        
        public string NoTel {
            get {
                return this.noTelField;
            }
            set {
                this.noTelField = value;
            }
        }
        
        public string TypeEnvoi {
            get {
                return this.typeEnvoiField;
            }
            set {
                this.typeEnvoiField = value;
            }
        }
        
        public string TypeRelev {
            get {
                return this.typeRelevField;
            }
            set {
                this.typeRelevField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.revenuquebec.ca/S301/11111100/ObtentionCleTransmissionFichierCL/")]
    public class ObtentionCle_OUT {
        
        private string cleTransmissionField;
        
        private Message[] messagesField;
        
        public string CleTransmission {
            get {
                return this.cleTransmissionField;
            }
            set {
                this.cleTransmissionField = value;
            }
        }
        
        public Message[] Messages {
            get {
                return this.messagesField;
            }
            set {
                this.messagesField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.revenuquebec.ca/S301/11111100/ObtentionCleTransmissionFichierCL/")]
    public class Message {
        
        private string idField;
        
        private string typeField;
        
        private string descriptionFrField;
        
        public string Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public string Type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
            }
        }
        
        public string DescriptionFr {
            get {
                return this.descriptionFrField;
            }
            set {
                this.descriptionFrField = value;
            }
        }
    }
}
