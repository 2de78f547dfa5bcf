using System;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    public class NFSEConsultar
    {
        public NFSEConsultar()
        {
            Prestador = new Prestador();
            identificacaoRps = new IdentificacaoRps();
        }
        public Prestador Prestador { get; set; }//Classe do Prestador (obrigatório)
        public String Protocolo { get; set; }//Número do protocolo da guia que será consultada (Utilizar na consulta de guia) [Requerido pela LC 357]
        public String Usuario { get; set; }//Usuário de acesso’(Requerido apenas para o provedor DSF, utilizar o prestador.CpfCnpj)
        public String Senha { get; set; } //Senha de acesso(Requerido apenas para o provedor DSF, utilizar CCM como padrão)
        public DateTime Data { get; set; } //Data de emissão da NFS-e (utilizar quando for os paramentros requeridos pelos provedores)    
        public String Lote { get; set; }//Verifica se o lote de NFS-e foi importado corretamente e lista as NFS-e importadas (parametro obrigatorio)

        public IdentificacaoRps identificacaoRps { get; set; }
    }
}
