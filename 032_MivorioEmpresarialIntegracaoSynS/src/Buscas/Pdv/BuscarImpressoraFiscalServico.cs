/*
 * Reads the fiscal printers with a given code and copies each into an ImpressoraFiscal tagged with
 * the branch's CNPJ.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Pdv;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.Pdv
{
    public class BuscarImpressoraFiscalServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarImpressoraFiscalServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// Returns an empty list when no printer has this code; matching rows come back without
        /// ordering.
        /// </summary>
        public List<ImpressoraFiscal> Buscar(int codigo, Entidade entidadeFilial)
        {
            return _contexto.ImpressorasFiscais
            .Where(impressoras => impressoras.Codigo == codigo)
            .Select(impressoras => Criar(impressoras, entidadeFilial)).ToList();
        }

        /// <summary>
        /// Unlike the other PDV searches, this one takes the branch document from the unformatted
        /// NumeroCPFCNPJSemFormatacao. The model code is turned into a string, and the other fields
        /// are copied as stored.
        /// </summary>
        private ImpressoraFiscal Criar(ImpressoraFiscalPdv lancamento, Entidade entidadeFilial)
        {
            var impressoraFiscal = new ImpressoraFiscal
            {
                CnpjEmpresa = entidadeFilial.NumeroCPFCNPJSemFormatacao,
                CodigoImpressoraFiscal = lancamento.Codigo,
                DescricaoImpressoraFiscal = lancamento.Descricao,
                NumeroSerie = lancamento.NumeroSerie,
                TipoImpressoraFiscal = lancamento.Tipo,
                IncrementoReducaoZ = lancamento.IncrementoReducaoZ,
                NumeroCaixaEcf = lancamento.NumeroCaixa,
                CodigoModeloDocumento = lancamento.CodigoModelo.ToString()
            };

            return impressoraFiscal;
        }
    }
}
