/*
 * Declares the company operations that COM clients can call: listing companies, looking one up by
 * CNPJ, registering and changing companies, and managing a company's logo and webhook. Every
 * method reports its outcome through a RetornoDTo, so callers inspect that object for the result.
 */
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa;
using System.Runtime.InteropServices;

namespace IntegradorTerceiroDocFiscal.Entidades.Interfaces
{
    /// <summary>
    /// This is a dual interface, so COM clients can bind late through IDispatch or early through
    /// the vtable. The member order and signatures therefore form the binary contract.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IMetodosEmpresa
    {
        RetornoDTo ConsultarEmpresas();
        RetornoDTo ConsultarEmpresa(string cnpj);
        RetornoDTo CadastrarEmpresa(EmpresaDTo cadastroEmpresa);
        RetornoDTo AlterarEmpresa(EmpresaDTo cadastroEmpresa);
        RetornoDTo CadastrarLogotipo(LogotipoDadosDTo logotipo);
        RetornoDTo DeletarLogotipo(string cnpj);
        /// <summary>
        /// Each webhook method takes the company's CNPJ as a separate argument to say which company
        /// it acts on.
        /// </summary>
        RetornoDTo CadastrarWebHook(WebhookEmpresa webhook, string cnpj);
        RetornoDTo ConsultarWebHook(string cnpj);
        RetornoDTo AlterarWebHook(WebhookEmpresa webhook, string cnpj);
        RetornoDTo RemoverWebHook(string cnpj);
        RetornoDTo TestarWebHook(string cnpj);
    }

}
