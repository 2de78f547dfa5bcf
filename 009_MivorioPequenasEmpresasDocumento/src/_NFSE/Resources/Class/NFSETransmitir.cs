using System;
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    /// <summary>
    /// Os dados de uma NFS-e (RPS) a transmitir: numeração, datas, códigos de tributação,
    /// prestador, tomador, serviço e, para alguns provedores, a lista de serviços, a obra, o
    /// intermediário e as credenciais (Usuario, Senha, Token).
    /// </summary>
    public class NFSETransmitir
    {
        public int CodigoLancamento { get; set; }
        public string Numero { get; set; }
        public string Serie { get; set; }
        public string NumeroLote { get; set; }
        /// <summary>Protocolo do lote; preenchido, a nota não é enviada de novo.</summary>
        public string Protocolo { get; set; }
        public DateTime DataEmissao { get; set; }
        public DateTime DataCompetencia { get; set; }
        public NaturezaOperacao NaturezaOperacao { get; set; }
        public RegimeEspecialTributacao RegimeEspecialTributacao { get; set; }
        public Confirmacao OptanteSimplesNacional { get; set; }
        public Confirmacao IncentivadorCultural { get; set; }
        public IncentivoFiscal IncentivoFiscal { get; set; }
        public Status Status { get; set; }
        public SituacaoRPS SituacaoRPS { get; set; }
        public string Observacao { get; set; }
        public string CodigoAutorizacaoEmissaoDocumentosFiscais { get; set; }
        public string Usuario { get; set; }
        public string Senha { get; set; }
        public string Token { get; set; }
        public Prestador Prestador { get; set; } = new Prestador();
        public Tomador Tomador { get; set; } = new Tomador();
        public Servico Servico { get; set; } = new Servico();
        public List<Servico> Servicos { get; set; } = new List<Servico>();
        public Obra Obra { get; set; }
        public IntermediarioServico IntermediarioServico { get; set; }
        public PrestadorServico PrestadorServico { get; set; } = new PrestadorServico();
        /// <summary>
        /// Marcado pelo faturamento quando a natureza de estoque da nota usa a tributação de ISSQN
        /// "1". Nenhum provedor desta biblioteca o lê.
        /// </summary>
        public bool UsaTributacaoISSQNNfse1 { get; set; }
    }
}
