namespace Velvator.RevenuQuebec.Webservice.TransmissionFichierReleveCL {
    using System.Xml.Serialization;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="BasicHttpBinding_ITransmissionFichierReleveCL", Namespace="http://services.revenuquebec.ca/S302/11111100/TransmissionRelevesCL/")]
    public class TransmissionFichierRelevesCL : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private @string cleTransmissionField;
        
        private System.Threading.SendOrPostCallback TransmettreFichierReleveCLOperationCompleted;
        
        private bool useDefaultCredentialsSetExplicitly;
        
        public TransmissionFichierRelevesCL() {
            this.Url = global::Velvator.RevenuQuebec.Properties.Settings.Default.Velvator_RevenuQuebec_Webservice_TransmissionFichierReleveCL_TransmissionFichierRelevesCL;
            if ((this.IsLocalFileSystemWebService(this.Url) == true)) {
                this.UseDefaultCredentials = true;
                this.useDefaultCredentialsSetExplicitly = false;
            }
            else {
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public @string CleTransmission {
            get {
                return this.cleTransmissionField;
            }
            set {
                this.cleTransmissionField = value;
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
        
        public event TransmettreFichierReleveCLCompletedEventHandler TransmettreFichierReleveCLCompleted;
        
        [System.Web.Services.Protocols.SoapHeaderAttribute("CleTransmission")]
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://services.revenuquebec.ca/S302/11111100/TransmissionRelevesCL/ITransmissionF" +
            "ichierReleveCL/TransmettreFichierReleveCL", RequestElementName="TransmissionFichier_IN", RequestNamespace="http://services.revenuquebec.ca/S302/11111100/TransmissionRelevesCL/", ResponseElementName="TransmissionFichier_OUT", ResponseNamespace="http://services.revenuquebec.ca/S302/11111100/TransmissionRelevesCL/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("CodeRetour", IsNullable=true)]
        public string TransmettreFichierReleveCL(
                    [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")] byte[] Fichier, 
                    [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)] out Reference Reference, 
                    [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] out Message[] Messages) {
            object[] results = this.Invoke("TransmettreFichierReleveCL", new object[] {
                        Fichier});
            Reference = ((Reference)(results[1]));
            Messages = ((Message[])(results[2]));
            return ((string)(results[0]));
        }
        
        public void TransmettreFichierReleveCLAsync(byte[] Fichier) {
            this.TransmettreFichierReleveCLAsync(Fichier, null);
        }
        
        public void TransmettreFichierReleveCLAsync(byte[] Fichier, object userState) {
            if ((this.TransmettreFichierReleveCLOperationCompleted == null)) {
                this.TransmettreFichierReleveCLOperationCompleted = new System.Threading.SendOrPostCallback(this.OnTransmettreFichierReleveCLOperationCompleted);
            }
            this.InvokeAsync("TransmettreFichierReleveCL", new object[] {
                        Fichier}, this.TransmettreFichierReleveCLOperationCompleted, userState);
        }
        
        private void OnTransmettreFichierReleveCLOperationCompleted(object arg) {
            if ((this.TransmettreFichierReleveCLCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.TransmettreFichierReleveCLCompleted(this, new TransmettreFichierReleveCLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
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
    
    [System.Xml.Serialization.XmlRootAttribute("CleTransmission", Namespace="http://services.revenuquebec.ca/S302/11111100/TransmissionRelevesCL/", IsNullable=true)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.w3.org/2001/XMLSchema")]
    public class @string : System.Web.Services.Protocols.SoapHeader {
        
        private string[] textField;
        
        [System.Xml.Serialization.XmlTextAttribute()]
        public string[] Text {
            get {
                return this.textField;
            }
            set {
                this.textField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.revenuquebec.ca/S302/11111100/TransmissionRelevesCL/")]
    public class Reference {
        
        private string noReferenceField;
        
        private System.DateTime dateHeureReferenceField;
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public string NoReference {
            get {
                return this.noReferenceField;
            }
            set {
                this.noReferenceField = value;
            }
        }
        
        public System.DateTime DateHeureReference {
            get {
                return this.dateHeureReferenceField;
            }
            set {
                this.dateHeureReferenceField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://services.revenuquebec.ca/S302/11111100/TransmissionRelevesCL/")]
    public class Message {
        
        private string idField;
        
        private string typeField;
        
        private string descriptionFrField;
        
        private string descriptionAnField;
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public string Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public string Type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public string DescriptionFr {
            get {
                return this.descriptionFrField;
            }
            set {
                this.descriptionFrField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public string DescriptionAn {
            get {
                return this.descriptionAnField;
            }
            set {
                this.descriptionAnField = value;
            }
        }
    }
}
