/*
 * Maps raw error texts from the SerPro API to a friendly title and a longer message. Each Regra
 * pairs a text fragment with the text to show. TentarObterMensagemAmigavel walks the errors in
 * order and tests each one against the rules by case-insensitive substring. It stops at the first
 * error that matches any rule. Within that error, the earliest rule in the array wins.
 */
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Excecoes
{
    public static class MensagensErroSerPro
    {
        /// <summary>
        /// One mapping: if an error text contains TrechoMensagem, then Titulo and MensagemAmigavel
        /// replace it.
        /// </summary>
        private sealed class Regra
        {
            public string TrechoMensagem;
            public string Titulo;
            public string MensagemAmigavel;
        }

        /// <summary>
        /// Array order decides ties for a single error: a message containing both "CPF inválido"
        /// and "cota excedida" gets the CPF rule. The two CPF rules share a title but have
        /// different messages.
        /// </summary>
        private static readonly Regra[] _regras = new Regra[]
        {
            new Regra
            {
                TrechoMensagem = "Data de nascimento diferente do Documento",
                Titulo = "Data de nascimento divergente",
                MensagemAmigavel =
                    "A SerPro identificou divergência entre a data de nascimento informada e a registrada no " +
                    "documento do viajante.\r\n\r\n" +
                    "Confira no cadastro do cliente (Faturamento → Cadastros → Clientes) os campos:\r\n" +
                    "  • Data de Nascimento\r\n" +
                    "  • Tipo do Documento do Viajante\r\n" +
                    "  • Número do Documento do Viajante\r\n\r\n" +
                    "Após ajustar o cadastro, refaça a consulta de cota."
            },
            new Regra
            {
                TrechoMensagem = "CPF inválido",
                Titulo = "CPF inválido para consulta de cota",
                MensagemAmigavel =
                    "A SerPro recusou o CPF informado para a consulta de cota do viajante.\r\n\r\n" +
                    "Confira no cadastro do cliente o número do CPF e refaça a consulta."
            },
            new Regra
            {
                TrechoMensagem = "CPF não encontrado",
                Titulo = "CPF inválido para consulta de cota",
                MensagemAmigavel =
                    "A SerPro não localizou o CPF informado na base da Receita Federal.\r\n\r\n" +
                    "Confira no cadastro do cliente o número do CPF e refaça a consulta."
            },
            new Regra
            {
                TrechoMensagem = "Documento inválido",
                Titulo = "Documento do viajante inválido",
                MensagemAmigavel =
                    "A SerPro recusou o documento informado para a consulta de cota do viajante.\r\n\r\n" +
                    "Confira no cadastro do cliente (Faturamento → Cadastros → Clientes) os campos:\r\n" +
                    "  • Tipo do Documento do Viajante\r\n" +
                    "  • Número do Documento do Viajante\r\n" +
                    "  • País do Documento\r\n\r\n" +
                    "Após ajustar o cadastro, refaça a consulta de cota."
            },
            new Regra
            {
                TrechoMensagem = "cota excedida",
                Titulo = "Cota do viajante esgotada",
                MensagemAmigavel =
                    "A cota disponível para o viajante é insuficiente para a quantidade lançada.\r\n\r\n" +
                    "Reveja os itens do lançamento ou aguarde o próximo período permitido pela SerPro."
            },
        };

        /// <summary>
        /// Returns true with both outputs filled for the first matching error. It returns false
        /// with both left null when erros is null, is empty or has no match.
        /// </summary>
        public static bool TentarObterMensagemAmigavel(
            IEnumerable<Erro> erros,
            out string titulo,
            out string mensagem)
        {
            // Out parameters must be assigned on every path, including the early returns below.
            titulo = null;
            mensagem = null;

            if (erros == null)
                return false;

            foreach (var erro in erros)
            {
                // Null entries and entries with null or empty text are skipped instead of failing
                // the match.
                if (string.IsNullOrEmpty(erro?.Mensagem))
                    continue;

                // Matching ignores case and looks anywhere in the text, so "Erro: COTA EXCEDIDA no
                // período" matches the "cota excedida" rule.
                var regra = _regras.FirstOrDefault(r =>
                    erro.Mensagem.IndexOf(r.TrechoMensagem, StringComparison.OrdinalIgnoreCase) >= 0);

                if (regra != null)
                {
                    titulo = regra.Titulo;
                    mensagem = regra.MensagemAmigavel;
                    return true;
                }
            }

            return false;
        }
    }
}
