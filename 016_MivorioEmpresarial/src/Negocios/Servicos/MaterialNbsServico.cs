/*
 * Validates and saves, deletes, or reads an NBS record through the injected context. Gravar
 * rejects the record if the number or the description is blank. It also rejects a number already
 * held by another code, then updates or inserts. A DTO without a code means insert. Errors name
 * the DTO property involved, so the screen can mark the matching control.
 */
using System;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Dtos;
using Mivorio.Empresarial.Negocios.Servicos.Interfaces;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Servicos
{
    /// <summary>
    /// Saves and deletes NBS records (TBL_MATERIAIS_NBS): the number and description are required and a
    /// number stands once; a new record gets its code from the database.
    /// </summary>
    public class MaterialNbsServico : IMaterialNbsServico
    {
        private readonly BancoContexto _contexto;

        public MaterialNbsServico(BancoContexto contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The NBS record of the code; an error when there is none.</summary>
        public ServicoResposta<BD.Tabelas.Estoque.Cadastros.MaterialNbs> Obter(int codigo)
        {
            // Dados is null when no row has the code, and the answer then carries the error.
            var resposta = new ServicoResposta<BD.Tabelas.Estoque.Cadastros.MaterialNbs>
            {
                Dados = LinqToDB.DataExtensions.GetTable<BD.Tabelas.Estoque.Cadastros.MaterialNbs>(_contexto).FirstOrDefault(n => n.Codigo == codigo)
            };
            if (resposta.Dados == null)
                Erro(resposta, nameof(BD.Tabelas.Estoque.Cadastros.MaterialNbs.Codigo), "NBS não encontrada.");
            return resposta;
        }

        public ServicoResposta<int> Gravar(MaterialNbsDto materialNbs)
        {
            var resposta = new ServicoResposta<int>();
            if (string.IsNullOrWhiteSpace(materialNbs.NumeroNbs))
                Erro(resposta, nameof(MaterialNbsDto.NumeroNbs), "Informe o número da NBS.");
            if (string.IsNullOrWhiteSpace(materialNbs.DescricaoNbs))
                Erro(resposta, nameof(MaterialNbsDto.DescricaoNbs), "Informe a descrição da NBS.");
            // The duplicate check runs only when the required fields passed, so Trim is never
            // called on a blank or null number. The check excludes the record's own code. A new
            // record uses 0, so it is compared against every row.
            if (resposta.IsSucesso && _contexto.Consultar<int>("SELECT COUNT(*) FROM TBL_MATERIAIS_NBS WHERE NR_NBS = @nbs AND CD_NBS <> @codigo",
                    P("nbs", materialNbs.NumeroNbs.Trim()), P("codigo", materialNbs.Codigo ?? 0)).First() > 0)
                Erro(resposta, nameof(MaterialNbsDto.NumeroNbs), "NBS já cadastrada.");
            if (!resposta.IsSucesso)
                return resposta;

            // One parameter set serves both statements. On update the user is the one who changed
            // the record. On insert it is the one who created it, and it fills both user columns.
            var parametros = new[]
            {
                P("codigo", materialNbs.Codigo ?? 0), P("nbs", materialNbs.NumeroNbs.Trim()), P("descricao", materialNbs.DescricaoNbs),
                P("capitulo", materialNbs.CodigoCapitulo), P("aliquota", materialNbs.DescricaoAliquota),
                P("tributos", materialNbs.AliquotaTributosNotaFiscal), P("tributosImportacao", materialNbs.AliquotaTributosNotaFiscalImportacao),
                P("usuario", materialNbs.Codigo.HasValue ? materialNbs.CodigoUsuarioAtualizou : materialNbs.CodigoUsuarioCadastro),
            };
            if (materialNbs.Codigo.HasValue)
            {
                _contexto.Executar("UPDATE TBL_MATERIAIS_NBS SET NR_NBS = @nbs, DS_NBS = @descricao, CD_CAPITULO = @capitulo, DS_ALIQUOTA = @aliquota, " +
                                   "NR_ALIQUOTA_TRIBUTOS_NF = @tributos, NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO = @tributosImportacao, CD_USUARIOAT = @usuario, " +
                                   "DT_ATUALIZACAO = GETDATE() WHERE CD_NBS = @codigo", parametros);
                // The answer returns the given code even when no row has it, because the UPDATE's
                // row count is not checked.
                resposta.Dados = materialNbs.Codigo.Value;
            }
            else
            {
                // SCOPE_IDENTITY in the same batch returns the identity created by this INSERT.
                resposta.Dados = _contexto.Consultar<int>(
                    "INSERT INTO TBL_MATERIAIS_NBS (NR_NBS, DS_NBS, CD_CAPITULO, DS_ALIQUOTA, NR_ALIQUOTA_TRIBUTOS_NF, NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO, " +
                    "CD_USUARIO, DT_CADASTRO, CD_USUARIOAT, DT_ATUALIZACAO) " +
                    "VALUES (@nbs, @descricao, @capitulo, @aliquota, @tributos, @tributosImportacao, @usuario, GETDATE(), @usuario, GETDATE()); " +
                    "SELECT CAST(SCOPE_IDENTITY() AS INT)", parametros).First();
            }
            return resposta;
        }

        public ServicoResposta Excluir(int codigo)
        {
            var resposta = new ServicoResposta();
            // Zero rows deleted means no record had the code.
            if (_contexto.Executar("DELETE FROM TBL_MATERIAIS_NBS WHERE CD_NBS = @codigo", P("codigo", codigo)) == 0)
                Erro(resposta, nameof(MaterialNbsDto.Codigo), "Registro não encontrado.");
            return resposta;
        }

        /// <summary>
        /// Writes the property name into both NomePropriedade and IdentificacaoErro.
        /// </summary>
        private static void Erro(ServicoResposta resposta, string propriedade, string mensagem)
        {
            resposta.Erros.Add(new ServicoErro { NomePropriedade = propriedade, IdentificacaoErro = propriedade, MensagemErro = mensagem });
        }
    }
}
