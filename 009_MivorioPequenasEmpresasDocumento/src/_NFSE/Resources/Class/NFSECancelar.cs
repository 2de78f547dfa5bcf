using System;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    public class NFSECancelar
    {
        public NFSECancelar()
        {
            Prestador = new Prestador();
        }
        public DateTime Data; //Data do cancelamento (livre) (obrigatório)

        public string Numero { get; set; }//Número do cancelamento (Obrigatório)
        public string Token { get; set; }//Token de segurança fornecido pelo provedor (Obrigatório)
        public string Usuario { get; set; }//Usuário de acesso (obrigatório - utilizado Prestador.CpfCnpj)
        public string Senha { get; set; }//Senha de acesso’(obrigatório - utilizado Prestador.CpfCnpj)
        public string MotivoCancelamento { get; set; }//Motivo do cancelamento (obrigatório)
        public string CodigoVerificacao { get; set; }  // Código verificador da NFs-e que será cancelada (obrigatório) SJC - Baurú
        public Prestador Prestador { get; set; }//Classe do Prestador (obrigatório)
        /// <summary>
        /// Tipos de cancelamento de uma NFS-e segundo o layout do provedor (NF Paulista)
        /// Lote = 0, 
        /// NFa = 1,
        /// NFc = 2
        /// </summary>
        public TipoCancelamento TipoCancelamento { get; set; } // Tipo de cancelamento (Obrigatório) NF SJC e Futurixs
        public int CodigoLancamento { get; set; } // Codigo de Lançamento NF Area  UNI_ST - Santo Antônio  (Obrigatório)
        public string Lote { get; set; } // Codigo de Lançamento (Campo opcional para a cidade de São Carlos)
        public string Aedf { get; set; } // Parâmetro opcional somente para a cidade de São Carlos
        public string Protocolo { get; set; } //parâmetro opcional somente para a cidade de São Carlos        
    }
}
