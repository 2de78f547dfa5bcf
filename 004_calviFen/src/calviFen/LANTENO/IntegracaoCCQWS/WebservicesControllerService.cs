namespace calviFen.LANTENO.IntegracaoCCQWS {
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="WebservicesControllerBinding", Namespace="urn:WebservicesControllerwsdl")]
    [System.Xml.Serialization.SoapIncludeAttribute(typeof(KeyValuePair))]
    [System.Xml.Serialization.SoapIncludeAttribute(typeof(PersonContact))]
    public class WebservicesControllerService : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private System.Threading.SendOrPostCallback ObterChavePublicaOperationCompleted;
        
        private System.Threading.SendOrPostCallback CriarClienteOperationCompleted;
        
        private System.Threading.SendOrPostCallback AtualizarClienteOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetChaveClienteOperationCompleted;
        
        private System.Threading.SendOrPostCallback AtivarClienteOperationCompleted;
        
        private System.Threading.SendOrPostCallback DesativarClienteOperationCompleted;
        
        private System.Threading.SendOrPostCallback AtualizarContatosClienteOperationCompleted;
        
        private System.Threading.SendOrPostCallback VerificarClienteOperationCompleted;
        
        private System.Threading.SendOrPostCallback ValidarUsuarioOperationCompleted;
        
        private System.Threading.SendOrPostCallback VerificarUsuarioOperationCompleted;
        
        private System.Threading.SendOrPostCallback CriarUsuarioOperationCompleted;
        
        private System.Threading.SendOrPostCallback VincularPermissaoOperationCompleted;
        
        private System.Threading.SendOrPostCallback ListarPerfilAcessoOperationCompleted;
        
        private System.Threading.SendOrPostCallback VincularLicencaClienteOperationCompleted;
        
        private System.Threading.SendOrPostCallback AtualizarLicencaClienteOperationCompleted;
        
        private System.Threading.SendOrPostCallback AtivarLicencaClienteOperationCompleted;
        
        private System.Threading.SendOrPostCallback DesativarLicencaClienteOperationCompleted;
        
        private bool useDefaultCredentialsSetExplicitly;
        
        /// <remarks/>
        public WebservicesControllerService() {
            this.Url = global::calviFen.LANTENO.Properties.Settings.Default.calviFen_LANTENO_IntegracaoCCQWS_WebservicesControllerService;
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
        public event ObterChavePublicaCompletedEventHandler ObterChavePublicaCompleted;
        
        /// <remarks/>
        public event CriarClienteCompletedEventHandler CriarClienteCompleted;
        
        /// <remarks/>
        public event AtualizarClienteCompletedEventHandler AtualizarClienteCompleted;
        
        /// <remarks/>
        public event GetChaveClienteCompletedEventHandler GetChaveClienteCompleted;
        
        /// <remarks/>
        public event AtivarClienteCompletedEventHandler AtivarClienteCompleted;
        
        /// <remarks/>
        public event DesativarClienteCompletedEventHandler DesativarClienteCompleted;
        
        /// <remarks/>
        public event AtualizarContatosClienteCompletedEventHandler AtualizarContatosClienteCompleted;
        
        /// <remarks/>
        public event VerificarClienteCompletedEventHandler VerificarClienteCompleted;
        
        /// <remarks/>
        public event ValidarUsuarioCompletedEventHandler ValidarUsuarioCompleted;
        
        /// <remarks/>
        public event VerificarUsuarioCompletedEventHandler VerificarUsuarioCompleted;
        
        /// <remarks/>
        public event CriarUsuarioCompletedEventHandler CriarUsuarioCompleted;
        
        /// <remarks/>
        public event VincularPermissaoCompletedEventHandler VincularPermissaoCompleted;
        
        /// <remarks/>
        public event ListarPerfilAcessoCompletedEventHandler ListarPerfilAcessoCompleted;
        
        /// <remarks/>
        public event VincularLicencaClienteCompletedEventHandler VincularLicencaClienteCompleted;
        
        /// <remarks/>
        public event AtualizarLicencaClienteCompletedEventHandler AtualizarLicencaClienteCompleted;
        
        /// <remarks/>
        public event AtivarLicencaClienteCompletedEventHandler AtivarLicencaClienteCompleted;
        
        /// <remarks/>
        public event DesativarLicencaClienteCompletedEventHandler DesativarLicencaClienteCompleted;
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#ObterChavePublica", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public string ObterChavePublica(int IDMivorio, int IDProduto) {
            object[] results = this.Invoke("ObterChavePublica", new object[] {
                        IDMivorio,
                        IDProduto});
            return ((string)(results[0]));
        }
        
        /// <remarks/>
        public void ObterChavePublicaAsync(int IDMivorio, int IDProduto) {
            this.ObterChavePublicaAsync(IDMivorio, IDProduto, null);
        }
        
        /// <remarks/>
        public void ObterChavePublicaAsync(int IDMivorio, int IDProduto, object userState) {
            if ((this.ObterChavePublicaOperationCompleted == null)) {
                this.ObterChavePublicaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnObterChavePublicaOperationCompleted);
            }
            this.InvokeAsync("ObterChavePublica", new object[] {
                        IDMivorio,
                        IDProduto}, this.ObterChavePublicaOperationCompleted, userState);
        }
        
        private void OnObterChavePublicaOperationCompleted(object arg) {
            if ((this.ObterChavePublicaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ObterChavePublicaCompleted(this, new ObterChavePublicaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#CriarCliente", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public int CriarCliente(PersonClientCreate Cliente) {
            object[] results = this.Invoke("CriarCliente", new object[] {
                        Cliente});
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public void CriarClienteAsync(PersonClientCreate Cliente) {
            this.CriarClienteAsync(Cliente, null);
        }
        
        /// <remarks/>
        public void CriarClienteAsync(PersonClientCreate Cliente, object userState) {
            if ((this.CriarClienteOperationCompleted == null)) {
                this.CriarClienteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCriarClienteOperationCompleted);
            }
            this.InvokeAsync("CriarCliente", new object[] {
                        Cliente}, this.CriarClienteOperationCompleted, userState);
        }
        
        private void OnCriarClienteOperationCompleted(object arg) {
            if ((this.CriarClienteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.CriarClienteCompleted(this, new CriarClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#AtualizarCliente", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno AtualizarCliente(string IDCliente, PersonClientUpdate Cliente) {
            object[] results = this.Invoke("AtualizarCliente", new object[] {
                        IDCliente,
                        Cliente});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void AtualizarClienteAsync(string IDCliente, PersonClientUpdate Cliente) {
            this.AtualizarClienteAsync(IDCliente, Cliente, null);
        }
        
        /// <remarks/>
        public void AtualizarClienteAsync(string IDCliente, PersonClientUpdate Cliente, object userState) {
            if ((this.AtualizarClienteOperationCompleted == null)) {
                this.AtualizarClienteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAtualizarClienteOperationCompleted);
            }
            this.InvokeAsync("AtualizarCliente", new object[] {
                        IDCliente,
                        Cliente}, this.AtualizarClienteOperationCompleted, userState);
        }
        
        private void OnAtualizarClienteOperationCompleted(object arg) {
            if ((this.AtualizarClienteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AtualizarClienteCompleted(this, new AtualizarClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#GetChaveCliente", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public int GetChaveCliente(string InscricaoFederal) {
            object[] results = this.Invoke("GetChaveCliente", new object[] {
                        InscricaoFederal});
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public void GetChaveClienteAsync(string InscricaoFederal) {
            this.GetChaveClienteAsync(InscricaoFederal, null);
        }
        
        /// <remarks/>
        public void GetChaveClienteAsync(string InscricaoFederal, object userState) {
            if ((this.GetChaveClienteOperationCompleted == null)) {
                this.GetChaveClienteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetChaveClienteOperationCompleted);
            }
            this.InvokeAsync("GetChaveCliente", new object[] {
                        InscricaoFederal}, this.GetChaveClienteOperationCompleted, userState);
        }
        
        private void OnGetChaveClienteOperationCompleted(object arg) {
            if ((this.GetChaveClienteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetChaveClienteCompleted(this, new GetChaveClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#AtivarCliente", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno AtivarCliente(string IDCliente) {
            object[] results = this.Invoke("AtivarCliente", new object[] {
                        IDCliente});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void AtivarClienteAsync(string IDCliente) {
            this.AtivarClienteAsync(IDCliente, null);
        }
        
        /// <remarks/>
        public void AtivarClienteAsync(string IDCliente, object userState) {
            if ((this.AtivarClienteOperationCompleted == null)) {
                this.AtivarClienteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAtivarClienteOperationCompleted);
            }
            this.InvokeAsync("AtivarCliente", new object[] {
                        IDCliente}, this.AtivarClienteOperationCompleted, userState);
        }
        
        private void OnAtivarClienteOperationCompleted(object arg) {
            if ((this.AtivarClienteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AtivarClienteCompleted(this, new AtivarClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#DesativarCliente", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno DesativarCliente(string IDCliente) {
            object[] results = this.Invoke("DesativarCliente", new object[] {
                        IDCliente});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void DesativarClienteAsync(string IDCliente) {
            this.DesativarClienteAsync(IDCliente, null);
        }
        
        /// <remarks/>
        public void DesativarClienteAsync(string IDCliente, object userState) {
            if ((this.DesativarClienteOperationCompleted == null)) {
                this.DesativarClienteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDesativarClienteOperationCompleted);
            }
            this.InvokeAsync("DesativarCliente", new object[] {
                        IDCliente}, this.DesativarClienteOperationCompleted, userState);
        }
        
        private void OnDesativarClienteOperationCompleted(object arg) {
            if ((this.DesativarClienteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.DesativarClienteCompleted(this, new DesativarClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#AtualizarContatosCliente", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno AtualizarContatosCliente(string IDCliente, PersonContact[] Contatos) {
            object[] results = this.Invoke("AtualizarContatosCliente", new object[] {
                        IDCliente,
                        Contatos});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void AtualizarContatosClienteAsync(string IDCliente, PersonContact[] Contatos) {
            this.AtualizarContatosClienteAsync(IDCliente, Contatos, null);
        }
        
        /// <remarks/>
        public void AtualizarContatosClienteAsync(string IDCliente, PersonContact[] Contatos, object userState) {
            if ((this.AtualizarContatosClienteOperationCompleted == null)) {
                this.AtualizarContatosClienteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAtualizarContatosClienteOperationCompleted);
            }
            this.InvokeAsync("AtualizarContatosCliente", new object[] {
                        IDCliente,
                        Contatos}, this.AtualizarContatosClienteOperationCompleted, userState);
        }
        
        private void OnAtualizarContatosClienteOperationCompleted(object arg) {
            if ((this.AtualizarContatosClienteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AtualizarContatosClienteCompleted(this, new AtualizarContatosClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#VerificarCliente", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno VerificarCliente(string ChaveAcesso, string InscricaoFederal) {
            object[] results = this.Invoke("VerificarCliente", new object[] {
                        ChaveAcesso,
                        InscricaoFederal});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void VerificarClienteAsync(string ChaveAcesso, string InscricaoFederal) {
            this.VerificarClienteAsync(ChaveAcesso, InscricaoFederal, null);
        }
        
        /// <remarks/>
        public void VerificarClienteAsync(string ChaveAcesso, string InscricaoFederal, object userState) {
            if ((this.VerificarClienteOperationCompleted == null)) {
                this.VerificarClienteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnVerificarClienteOperationCompleted);
            }
            this.InvokeAsync("VerificarCliente", new object[] {
                        ChaveAcesso,
                        InscricaoFederal}, this.VerificarClienteOperationCompleted, userState);
        }
        
        private void OnVerificarClienteOperationCompleted(object arg) {
            if ((this.VerificarClienteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.VerificarClienteCompleted(this, new VerificarClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#ValidarUsuario", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno ValidarUsuario(string ChaveAcesso, string Login) {
            object[] results = this.Invoke("ValidarUsuario", new object[] {
                        ChaveAcesso,
                        Login});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void ValidarUsuarioAsync(string ChaveAcesso, string Login) {
            this.ValidarUsuarioAsync(ChaveAcesso, Login, null);
        }
        
        /// <remarks/>
        public void ValidarUsuarioAsync(string ChaveAcesso, string Login, object userState) {
            if ((this.ValidarUsuarioOperationCompleted == null)) {
                this.ValidarUsuarioOperationCompleted = new System.Threading.SendOrPostCallback(this.OnValidarUsuarioOperationCompleted);
            }
            this.InvokeAsync("ValidarUsuario", new object[] {
                        ChaveAcesso,
                        Login}, this.ValidarUsuarioOperationCompleted, userState);
        }
        
        private void OnValidarUsuarioOperationCompleted(object arg) {
            if ((this.ValidarUsuarioCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ValidarUsuarioCompleted(this, new ValidarUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#VerificarUsuario", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno VerificarUsuario(string ChaveAcesso, string Login) {
            object[] results = this.Invoke("VerificarUsuario", new object[] {
                        ChaveAcesso,
                        Login});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void VerificarUsuarioAsync(string ChaveAcesso, string Login) {
            this.VerificarUsuarioAsync(ChaveAcesso, Login, null);
        }
        
        /// <remarks/>
        public void VerificarUsuarioAsync(string ChaveAcesso, string Login, object userState) {
            if ((this.VerificarUsuarioOperationCompleted == null)) {
                this.VerificarUsuarioOperationCompleted = new System.Threading.SendOrPostCallback(this.OnVerificarUsuarioOperationCompleted);
            }
            this.InvokeAsync("VerificarUsuario", new object[] {
                        ChaveAcesso,
                        Login}, this.VerificarUsuarioOperationCompleted, userState);
        }
        
        private void OnVerificarUsuarioOperationCompleted(object arg) {
            if ((this.VerificarUsuarioCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.VerificarUsuarioCompleted(this, new VerificarUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#CriarUsuario", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno CriarUsuario(string ChaveAcesso, string Nome, string Login) {
            object[] results = this.Invoke("CriarUsuario", new object[] {
                        ChaveAcesso,
                        Nome,
                        Login});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void CriarUsuarioAsync(string ChaveAcesso, string Nome, string Login) {
            this.CriarUsuarioAsync(ChaveAcesso, Nome, Login, null);
        }
        
        /// <remarks/>
        public void CriarUsuarioAsync(string ChaveAcesso, string Nome, string Login, object userState) {
            if ((this.CriarUsuarioOperationCompleted == null)) {
                this.CriarUsuarioOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCriarUsuarioOperationCompleted);
            }
            this.InvokeAsync("CriarUsuario", new object[] {
                        ChaveAcesso,
                        Nome,
                        Login}, this.CriarUsuarioOperationCompleted, userState);
        }
        
        private void OnCriarUsuarioOperationCompleted(object arg) {
            if ((this.CriarUsuarioCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.CriarUsuarioCompleted(this, new CriarUsuarioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#VincularPermissao", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno VincularPermissao(string ChaveAcesso, string Login, string Perfis) {
            object[] results = this.Invoke("VincularPermissao", new object[] {
                        ChaveAcesso,
                        Login,
                        Perfis});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void VincularPermissaoAsync(string ChaveAcesso, string Login, string Perfis) {
            this.VincularPermissaoAsync(ChaveAcesso, Login, Perfis, null);
        }
        
        /// <remarks/>
        public void VincularPermissaoAsync(string ChaveAcesso, string Login, string Perfis, object userState) {
            if ((this.VincularPermissaoOperationCompleted == null)) {
                this.VincularPermissaoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnVincularPermissaoOperationCompleted);
            }
            this.InvokeAsync("VincularPermissao", new object[] {
                        ChaveAcesso,
                        Login,
                        Perfis}, this.VincularPermissaoOperationCompleted, userState);
        }
        
        private void OnVincularPermissaoOperationCompleted(object arg) {
            if ((this.VincularPermissaoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.VincularPermissaoCompleted(this, new VincularPermissaoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#ListarPerfilAcesso", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public string ListarPerfilAcesso() {
            object[] results = this.Invoke("ListarPerfilAcesso", new object[0]);
            return ((string)(results[0]));
        }
        
        /// <remarks/>
        public void ListarPerfilAcessoAsync() {
            this.ListarPerfilAcessoAsync(null);
        }
        
        /// <remarks/>
        public void ListarPerfilAcessoAsync(object userState) {
            if ((this.ListarPerfilAcessoOperationCompleted == null)) {
                this.ListarPerfilAcessoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnListarPerfilAcessoOperationCompleted);
            }
            this.InvokeAsync("ListarPerfilAcesso", new object[0], this.ListarPerfilAcessoOperationCompleted, userState);
        }
        
        private void OnListarPerfilAcessoOperationCompleted(object arg) {
            if ((this.ListarPerfilAcessoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ListarPerfilAcessoCompleted(this, new ListarPerfilAcessoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#VincularLicencaCliente", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno VincularLicencaCliente(string IDCliente, ClientLicense Licenca) {
            object[] results = this.Invoke("VincularLicencaCliente", new object[] {
                        IDCliente,
                        Licenca});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void VincularLicencaClienteAsync(string IDCliente, ClientLicense Licenca) {
            this.VincularLicencaClienteAsync(IDCliente, Licenca, null);
        }
        
        /// <remarks/>
        public void VincularLicencaClienteAsync(string IDCliente, ClientLicense Licenca, object userState) {
            if ((this.VincularLicencaClienteOperationCompleted == null)) {
                this.VincularLicencaClienteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnVincularLicencaClienteOperationCompleted);
            }
            this.InvokeAsync("VincularLicencaCliente", new object[] {
                        IDCliente,
                        Licenca}, this.VincularLicencaClienteOperationCompleted, userState);
        }
        
        private void OnVincularLicencaClienteOperationCompleted(object arg) {
            if ((this.VincularLicencaClienteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.VincularLicencaClienteCompleted(this, new VincularLicencaClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#AtualizarLicencaCliente", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno AtualizarLicencaCliente(string IDCliente, ClientLicense Licenca) {
            object[] results = this.Invoke("AtualizarLicencaCliente", new object[] {
                        IDCliente,
                        Licenca});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void AtualizarLicencaClienteAsync(string IDCliente, ClientLicense Licenca) {
            this.AtualizarLicencaClienteAsync(IDCliente, Licenca, null);
        }
        
        /// <remarks/>
        public void AtualizarLicencaClienteAsync(string IDCliente, ClientLicense Licenca, object userState) {
            if ((this.AtualizarLicencaClienteOperationCompleted == null)) {
                this.AtualizarLicencaClienteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAtualizarLicencaClienteOperationCompleted);
            }
            this.InvokeAsync("AtualizarLicencaCliente", new object[] {
                        IDCliente,
                        Licenca}, this.AtualizarLicencaClienteOperationCompleted, userState);
        }
        
        private void OnAtualizarLicencaClienteOperationCompleted(object arg) {
            if ((this.AtualizarLicencaClienteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AtualizarLicencaClienteCompleted(this, new AtualizarLicencaClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#AtivarLicencaCliente", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno AtivarLicencaCliente(string IDCliente, string IDMivorio) {
            object[] results = this.Invoke("AtivarLicencaCliente", new object[] {
                        IDCliente,
                        IDMivorio});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void AtivarLicencaClienteAsync(string IDCliente, string IDMivorio) {
            this.AtivarLicencaClienteAsync(IDCliente, IDMivorio, null);
        }
        
        /// <remarks/>
        public void AtivarLicencaClienteAsync(string IDCliente, string IDMivorio, object userState) {
            if ((this.AtivarLicencaClienteOperationCompleted == null)) {
                this.AtivarLicencaClienteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAtivarLicencaClienteOperationCompleted);
            }
            this.InvokeAsync("AtivarLicencaCliente", new object[] {
                        IDCliente,
                        IDMivorio}, this.AtivarLicencaClienteOperationCompleted, userState);
        }
        
        private void OnAtivarLicencaClienteOperationCompleted(object arg) {
            if ((this.AtivarLicencaClienteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AtivarLicencaClienteCompleted(this, new AtivarLicencaClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:WebservicesControllerwsdl#DesativarLicencaCliente", RequestNamespace="urn:WebservicesControllerwsdl", ResponseNamespace="urn:WebservicesControllerwsdl")]
        [return: System.Xml.Serialization.SoapElementAttribute("return")]
        public MensagemRetorno DesativarLicencaCliente(string IDCliente, string IDMivorio) {
            object[] results = this.Invoke("DesativarLicencaCliente", new object[] {
                        IDCliente,
                        IDMivorio});
            return ((MensagemRetorno)(results[0]));
        }
        
        /// <remarks/>
        public void DesativarLicencaClienteAsync(string IDCliente, string IDMivorio) {
            this.DesativarLicencaClienteAsync(IDCliente, IDMivorio, null);
        }
        
        /// <remarks/>
        public void DesativarLicencaClienteAsync(string IDCliente, string IDMivorio, object userState) {
            if ((this.DesativarLicencaClienteOperationCompleted == null)) {
                this.DesativarLicencaClienteOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDesativarLicencaClienteOperationCompleted);
            }
            this.InvokeAsync("DesativarLicencaCliente", new object[] {
                        IDCliente,
                        IDMivorio}, this.DesativarLicencaClienteOperationCompleted, userState);
        }
        
        private void OnDesativarLicencaClienteOperationCompleted(object arg) {
            if ((this.DesativarLicencaClienteCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.DesativarLicencaClienteCompleted(this, new DesativarLicencaClienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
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

    
    /// <remarks/>
    [System.Xml.Serialization.SoapTypeAttribute(Namespace="urn:WebservicesControllerwsdl")]
    public partial class PersonClientCreate {
        public string inscfederal;
        public string nome;
        public int revenda;
        public string tpinscfederal;
        public string cidade;
        public string uf;
        public string bairro;
        public string logradouro;
        public int numero;
        public string cep;
        public string complemento;
        public string status;
    }
    
    /// <remarks/>
    [System.Xml.Serialization.SoapTypeAttribute(Namespace="urn:WebservicesControllerwsdl")]
    public partial class PersonClientUpdate {
        public string nome;
        public int revenda;
        public string cidade;
        public string uf;
        public string bairro;
        public string logradouro;
        public string cep;
        public int numero;
        public string complemento;
    }
    
    /// <remarks/>
    [System.Xml.Serialization.SoapTypeAttribute(Namespace="urn:WebservicesControllerwsdl")]
    public partial class PersonContact {
    }
    
    /// <remarks/>
    [System.Xml.Serialization.SoapTypeAttribute(Namespace="urn:WebservicesControllerwsdl")]
    public partial class KeyValuePair {
        public string key;
        public string value;
    }
    
    /// <remarks/>
    [System.Xml.Serialization.SoapTypeAttribute(Namespace="urn:WebservicesControllerwsdl")]
    public partial class ClientLicense {
        public int produto;
        public bool status;
        public int idmivorio;
    }
    
    /// <remarks/>
    [System.Xml.Serialization.SoapTypeAttribute(Namespace="urn:WebservicesControllerwsdl")]
    public partial class MensagemRetorno {
        public string Codigo;
        public string Mensagem;
    }    
    /// <remarks/>
    public delegate void ObterChavePublicaCompletedEventHandler(object sender, ObterChavePublicaCompletedEventArgs e);
    
    /// <remarks/>
    public partial class ObterChavePublicaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal ObterChavePublicaCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public string Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((string)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void CriarClienteCompletedEventHandler(object sender, CriarClienteCompletedEventArgs e);
    
    /// <remarks/>
    public partial class CriarClienteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal CriarClienteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void AtualizarClienteCompletedEventHandler(object sender, AtualizarClienteCompletedEventArgs e);
    
    /// <remarks/>
    public partial class AtualizarClienteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal AtualizarClienteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void GetChaveClienteCompletedEventHandler(object sender, GetChaveClienteCompletedEventArgs e);
    
    /// <remarks/>
    public partial class GetChaveClienteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetChaveClienteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void AtivarClienteCompletedEventHandler(object sender, AtivarClienteCompletedEventArgs e);
    
    /// <remarks/>
    public partial class AtivarClienteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal AtivarClienteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void DesativarClienteCompletedEventHandler(object sender, DesativarClienteCompletedEventArgs e);
    
    /// <remarks/>
    public partial class DesativarClienteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal DesativarClienteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void AtualizarContatosClienteCompletedEventHandler(object sender, AtualizarContatosClienteCompletedEventArgs e);
    
    /// <remarks/>
    public partial class AtualizarContatosClienteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal AtualizarContatosClienteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void VerificarClienteCompletedEventHandler(object sender, VerificarClienteCompletedEventArgs e);
    
    /// <remarks/>
    public partial class VerificarClienteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal VerificarClienteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void ValidarUsuarioCompletedEventHandler(object sender, ValidarUsuarioCompletedEventArgs e);
    
    /// <remarks/>
    public partial class ValidarUsuarioCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal ValidarUsuarioCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void VerificarUsuarioCompletedEventHandler(object sender, VerificarUsuarioCompletedEventArgs e);
    
    /// <remarks/>
    public partial class VerificarUsuarioCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal VerificarUsuarioCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void CriarUsuarioCompletedEventHandler(object sender, CriarUsuarioCompletedEventArgs e);
    
    /// <remarks/>
    public partial class CriarUsuarioCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal CriarUsuarioCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void VincularPermissaoCompletedEventHandler(object sender, VincularPermissaoCompletedEventArgs e);
    
    /// <remarks/>
    public partial class VincularPermissaoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal VincularPermissaoCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void ListarPerfilAcessoCompletedEventHandler(object sender, ListarPerfilAcessoCompletedEventArgs e);
    
    /// <remarks/>
    public partial class ListarPerfilAcessoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal ListarPerfilAcessoCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public string Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((string)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void VincularLicencaClienteCompletedEventHandler(object sender, VincularLicencaClienteCompletedEventArgs e);
    
    /// <remarks/>
    public partial class VincularLicencaClienteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal VincularLicencaClienteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void AtualizarLicencaClienteCompletedEventHandler(object sender, AtualizarLicencaClienteCompletedEventArgs e);
    
    /// <remarks/>
    public partial class AtualizarLicencaClienteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal AtualizarLicencaClienteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void AtivarLicencaClienteCompletedEventHandler(object sender, AtivarLicencaClienteCompletedEventArgs e);
    
    /// <remarks/>
    public partial class AtivarLicencaClienteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal AtivarLicencaClienteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }    
    /// <remarks/>
    public delegate void DesativarLicencaClienteCompletedEventHandler(object sender, DesativarLicencaClienteCompletedEventArgs e);
    
    /// <remarks/>
    public partial class DesativarLicencaClienteCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal DesativarLicencaClienteCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public MensagemRetorno Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((MensagemRetorno)(this.results[0]));
            }
        }
    }
}
