/*
 * Plain data holders for one NFCom read from its XML: a header owns the issuer, the totals and a
 * list of items, and each item owns its tax group. Nothing here parses, validates or computes, so
 * every value is whatever the reader assigned, and numeric fields stay zero until set. The item
 * list and each tax group start out created, while the issuer and the totals start out null.
 */
using System;
using System.Collections.Generic;

namespace Mivorio.Empresarial.Entities.Importacoes.NFCom
{
    /// <summary>
    /// Header of a telecom invoice (NFCom, model 62) read from its XML for the NFCom import screens:
    /// identification (nNF, serie, dhEmi, the access key), issuer, totals, items and remarks.
    /// </summary>
    public class NFComCabecalho
    {
        /// <summary>
        /// Number and series are kept as text, so leading zeros are kept as given and nothing here
        /// converts them.
        /// </summary>
        public string NumeroDocumento { get; set; }
        public string Serie { get; set; }
        /// <summary>
        /// Not nullable: a header whose date was never assigned holds DateTime.MinValue, so a
        /// missing date can't be found with a null check.
        /// </summary>
        public DateTime DataEmissao { get; set; }
        /// <summary>The 44-digit access key.</summary>
        public string ChaveAcesso { get; set; }
        public string Observacao { get; set; }
        /// <summary>
        /// No initializer: Emitente and Total stay null until assigned, so code reading
        /// Emitente.CNPJ or Total.ValorTotalNota must check first.
        /// </summary>
        public NFComEmitente Emitente { get; set; }
        public NFComTotal Total { get; set; }
        /// <summary>
        /// Starts as an empty list, so items can be added directly and a note with no items gives a
        /// count of zero rather than null.
        /// </summary>
        public List<NFComItem> Itens { get; set; } = new List<NFComItem>();
    }

    /// <summary>Issuer of the NFCom (emit / enderEmit).</summary>
    public class NFComEmitente
    {
        public string CNPJ { get; set; }
        public string Nome { get; set; }
        public string Numero { get; set; }
        public string Bairro { get; set; }
        /// <summary>IBGE code of the issuer's city (cMun).</summary>
        public string CodigoMunicipio { get; set; }
        public string UF { get; set; }
        public string InscricaoEstadual { get; set; }
        public string Fantasia { get; set; }
        public string CEP { get; set; }
        public string Logradouro { get; set; }
    }

    /// <summary>Totals of the NFCom (total).</summary>
    public class NFComTotal
    {
        /// <summary>
        /// Taken as given; nothing here ties ValorTotalNota to the sum of the items' ValorTotal or
        /// to the tax values.
        /// </summary>
        public decimal ValorTotalNota { get; set; }
        public decimal ValorBaseCalculoIBSCBS { get; set; }
        public decimal ValorIBSEstadual { get; set; }
        public decimal ValorIBSMunicipal { get; set; }
        public decimal ValorCBS { get; set; }
        public decimal ValorFUST { get; set; }
        public decimal ValorFUNTTEL { get; set; }
    }

    /// <summary>One item of the NFCom (det / prod).</summary>
    public class NFComItem
    {
        public string CFOP { get; set; }
        public decimal QuantidadeFaturada { get; set; }
        public decimal ValorUnitario { get; set; }
        public decimal ValorDesconto { get; set; }
        public decimal ValorTotal { get; set; }
        /// <summary>
        /// Created with each item, so reading a tax value of an item whose taxes were never filled
        /// gives zero instead of a null reference.
        /// </summary>
        public NFComItemImpostos Impostos { get; set; } = new NFComItemImpostos();
    }

    /// <summary>Taxes of an NFCom item (imposto): ICMS, PIS, COFINS, FUST, FUNTTEL, FCP and IBS/CBS.</summary>
    public class NFComItemImpostos
    {
        public string CodigoSituacaoTributariaIBSCBS { get; set; }
        public string ClassificacaoTributariaIBSCBS { get; set; }
        /// <summary>
        /// The nominal, effective and reduction rates are separate fields; none is derived from
        /// another here, so each must be filled on its own.
        /// </summary>
        public decimal AliquotaCBS { get; set; }
        public decimal AliquotaCOFINS { get; set; }
        public decimal AliquotaEfetivaCBS { get; set; }
        public decimal AliquotaEfetivaIBSEstadual { get; set; }
        public decimal AliquotaEfetivaIBSMunicipal { get; set; }
        public decimal AliquotaFCP { get; set; }
        public decimal AliquotaFUNTTEL { get; set; }
        public decimal AliquotaFUST { get; set; }
        public decimal AliquotaIBSEstadual { get; set; }
        public decimal AliquotaIBSMunicipal { get; set; }
        public decimal AliquotaICMS { get; set; }
        public decimal AliquotaPIS { get; set; }
        public decimal AliquotaReducaoCBS { get; set; }
        public decimal AliquotaReducaoIBSEstadual { get; set; }
        public decimal AliquotaReducaoIBSMunicipal { get; set; }
        public decimal AliquotaReducaoICMS { get; set; }
        public decimal ValorBaseCalculoCOFINS { get; set; }
        public decimal ValorBaseCalculoFUNTTEL { get; set; }
        public decimal ValorBaseCalculoFUST { get; set; }
        public decimal ValorBaseCalculoIBSCBS { get; set; }
        public decimal ValorBaseCalculoICMS { get; set; }
        /// <summary>
        /// ICMS for the destination and the issuing state are kept apart from the plain ICMS base
        /// and value.
        /// </summary>
        public decimal ValorBaseCalculoICMSUfDestino { get; set; }
        public decimal ValorBaseCalculoPIS { get; set; }
        public decimal ValorCBS { get; set; }
        public decimal ValorCOFINS { get; set; }
        public decimal ValorFCP { get; set; }
        public decimal ValorFCPUfDestino { get; set; }
        public decimal ValorFUNTTEL { get; set; }
        public decimal ValorFUST { get; set; }
        public decimal ValorIBSEstadual { get; set; }
        public decimal ValorIBSMunicipal { get; set; }
        public decimal ValorICMS { get; set; }
        public decimal ValorICMSUfDestino { get; set; }
        public decimal ValorICMSUfEmissao { get; set; }
        public decimal ValorPIS { get; set; }
    }
}
