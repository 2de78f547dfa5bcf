using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Integracoes.BigData;
using Mivorio.Empresarial.Negocios.Servicos.Interfaces;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Servicos
{
    /// <summary>
    /// Gives the materials the IBS/CBS tax classification of their NCM, from the BigData relation of NCMs and
    /// classifications (the generic dataset TABELANCMRELACIBSCBS, one "NCM;classification" value per NCM).
    /// </summary>
    public class MaterialClassificacaoTributariaIbsCbsServico : IMaterialClassificacaoTributariaIbsCbsServico
    {
        private const string DadoRelacaoNcm = "TABELANCMRELACIBSCBS";

        private readonly BancoContexto _contexto;

        public MaterialClassificacaoTributariaIbsCbsServico(BancoContexto contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// Overwrites the classifications of each material (TBL_MATERIAIS_CLASSIFICACAO_TRIBUTARIA_IBS_CBS) with the one of its
        /// NCM (TBL_MATERIAIS.CD_NCM; the relation's longest NCM that begins the material's NCM), as its default; a material whose
        /// NCM the relation does not hold gets the exception classification, when one is given. The classification is the code
        /// (CD_CLASSIFICACAO_TRIBUTARIA) of TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS. Materials left without one are the answer's errors.
        /// </summary>
        public ServicoResposta ImportarDadosApiBigDataNcm(List<int> codigosMateriais, string classificacaoExcecao)
        {
            var resposta = new ServicoResposta();
            var relacao = new Dictionary<string, string>();
            foreach (var valor in new BigDataServico().BuscarDadoGenerico(DadoRelacaoNcm).Dados.Select(d => d.Valor ?? ""))
            {
                var partes = valor.Split(';');
                if (partes.Length >= 2)
                    relacao[Digitos(partes[0])] = partes[1].Trim();
            }

            using (var transacao = _contexto.BeginTransaction())
            {
                foreach (var codigoMaterial in codigosMateriais ?? new List<int>())
                {
                    var ncm = Digitos(_contexto.Consultar<string>("SELECT CAST(CD_NCM AS VARCHAR(20)) FROM TBL_MATERIAIS WHERE CD_MATERIAL = @material",
                        P("material", codigoMaterial)).FirstOrDefault());
                    var chave = relacao.Keys.Where(k => k.Length > 0 && ncm.StartsWith(k)).OrderByDescending(k => k.Length).FirstOrDefault();
                    var classificacao = chave != null ? relacao[chave] : classificacaoExcecao;

                    var codigoClassificacao = string.IsNullOrWhiteSpace(classificacao) ? null : _contexto.Consultar<int?>(
                        "SELECT CD_ID FROM TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS WHERE CD_CLASSIFICACAO_TRIBUTARIA = @classificacao",
                        P("classificacao", classificacao.Trim())).FirstOrDefault();
                    if (codigoClassificacao == null)
                    {
                        resposta.Erros.Add(new ServicoErro
                        {
                            IdentificacaoErro = codigoMaterial.ToString(),
                            MensagemErro = $"Material {codigoMaterial}: nenhuma classificação tributária IBS/CBS para o NCM {ncm}."
                        });
                        continue;
                    }

                    _contexto.Executar("DELETE FROM TBL_MATERIAIS_CLASSIFICACAO_TRIBUTARIA_IBS_CBS WHERE CD_MATERIAL = @material", P("material", codigoMaterial));
                    _contexto.Executar("INSERT INTO TBL_MATERIAIS_CLASSIFICACAO_TRIBUTARIA_IBS_CBS (CD_MATERIAL, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, X_PADRAO) " +
                                       "VALUES (@material, @classificacao, 1)", P("material", codigoMaterial), P("classificacao", codigoClassificacao.Value));
                }

                transacao.Commit();
            }

            return resposta;
        }

        private static string Digitos(string texto) => new string((texto ?? "").Where(char.IsDigit).ToArray());
    }
}
