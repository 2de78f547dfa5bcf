/*
 * Static lookup tables for the SiTef integration. One table maps configuration return codes to
 * operator-facing error messages. The other two map the numeric next-command codes that SiTef
 * reports during an exchange to the ComandosSiTef action the handler should take.
 * SiTefCancelamento checks ComandosSitef with ContainsKey before indexing it, so codes not listed
 * are ignored there. All three tables are built once and exposed through getter-only properties,
 * but the dictionaries themselves remain mutable.
 */
using System.Collections.Generic;
using Mivorio.TEF.Integradores.Entidades.Enumeradores;

namespace Mivorio.TEF.Integradores
{
    public static class InformacoesSitef
    {
        /// <summary>
        /// SiTef.IniciarConexao indexes this table with any non-success return. A code with no
        /// entry here makes the indexer throw KeyNotFoundException instead of
        /// FalhaIniciarComunicaoSiTefExcecao.
        /// </summary>
        public static Dictionary<RetornoConfiguraIntSiTefInterativo, string> MensagensErroConfiguraIntSiTefInterativo { get; } =
            new Dictionary<RetornoConfiguraIntSiTefInterativo, string>()
            {
                {RetornoConfiguraIntSiTefInterativo.EnderecoIpInvalido, "Endereço IP inválido ou não resolvido"},
                {RetornoConfiguraIntSiTefInterativo.CodigoLojaInvalido, "Código da loja inválido"},
                {RetornoConfiguraIntSiTefInterativo.CodigoTerminalInvalido, "Código de terminal inválido"},
                {RetornoConfiguraIntSiTefInterativo.ErroInicializacaoTcpIp, "Erro na inicialização do Tcp/Ip"},
                {RetornoConfiguraIntSiTefInterativo.FaltaMemoria, "Falta de memória"},
                {RetornoConfiguraIntSiTefInterativo.NaoEncontrouCliSiTef, "Não encontrou a CliSiTef ou ela está com problemas"},
                {RetornoConfiguraIntSiTefInterativo.ConfiguracaoServidoresSitefExcedida, "Configuração de servidores SiTef foi excedida"},
                {RetornoConfiguraIntSiTefInterativo.ErroAcessoPastaCliSiTef, "Erro de acesso na pasta CliSiTef (possível falta de permissão para escrita)"},
                {RetornoConfiguraIntSiTefInterativo.DadosInvalidos, "Dados inválidos"},
                {RetornoConfiguraIntSiTefInterativo.ModoSeguroNaoAtivo, "Modo seguro não ativo (possível falta de configuração no servidor SiTef do arquivo .cha)."},
                {RetornoConfiguraIntSiTefInterativo.CaminhoDllInvalido, "Caminho DLL inválido (o caminho completo das bibliotecas está muito grande)."}
            };

        /// <summary>
        /// Several codes share one action: 11 to 14 all clear text, and 1 to 3 all write text. Code
        /// 23 maps to Desconhecido and 20 to Cancelamento, so a handler can leave them without a
        /// case.
        /// </summary>
        public static Dictionary<int, ComandosSiTef> ComandosSitef { get; } =
            new Dictionary<int, ComandosSiTef>()
            {
                {30, ComandosSiTef.InformarDado },
                {21, ComandosSiTef.InformarOpcao },
                {11, ComandosSiTef.LimparTexto },
                {12, ComandosSiTef.LimparTexto },
                {13, ComandosSiTef.LimparTexto },
                {14, ComandosSiTef.LimparTexto },
                {1, ComandosSiTef.EscreverTexto },
                {2, ComandosSiTef.EscreverTexto },
                {3, ComandosSiTef.EscreverTexto },
                {4, ComandosSiTef.SelecionarOpcao },
                {0, ComandosSiTef.LerInformacoes },
                {23, ComandosSiTef.Desconhecido },
                {20, ComandosSiTef.Cancelamento },
                {22, ComandosSiTef.LerMessagemErro },
                {34, ComandosSiTef.InformarValorTransacao },
                {50, ComandosSiTef.QrCode },
                {51, ComandosSiTef.RemoverQrCode },
                {52, ComandosSiTef.AguardandoPagamentoPix }
            };

         /// <summary>
         /// Same keys as ComandosSitef, but three differ. Code 13 removes on-screen data instead of
         /// clearing text, 20 becomes a question prompt, and 23 asks for terminal data.
         /// </summary>
         public static Dictionary<int, ComandosSiTef> ComandosSitefAdministrativo { get; } =
            new Dictionary<int, ComandosSiTef>()
            {
                {30, ComandosSiTef.InformarDado },
                {21, ComandosSiTef.InformarOpcao },
                {11, ComandosSiTef.LimparTexto },
                {12, ComandosSiTef.LimparTexto },
                {13, ComandosSiTef.RemoverDadosTela },
                {14, ComandosSiTef.LimparTexto },
                {1, ComandosSiTef.EscreverTexto },
                {2, ComandosSiTef.EscreverTexto },
                {3, ComandosSiTef.EscreverTexto },
                {4, ComandosSiTef.SelecionarOpcao },
                {0, ComandosSiTef.LerInformacoes },
                {23, ComandosSiTef.InformarDadoTerminal },
                {20, ComandosSiTef.InformarPergunta },
                {22, ComandosSiTef.LerMessagemErro },
                {34, ComandosSiTef.InformarValorTransacao},
                {50, ComandosSiTef.QrCode},
                {51, ComandosSiTef.RemoverQrCode},
                {52, ComandosSiTef.AguardandoPagamentoPix}
            };

    }
}
