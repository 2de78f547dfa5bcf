using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Entregas;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    /// <summary>
    /// #1227
    /// </summary>
    public class DadosComplementares
    {
        /// <summary>
        /// Características adicionais do transporte. Ex: CARGA FRIA, CARGA REFRIGERADA, CONDUTOR BINARIO, VEICULO DEDICADO.
        /// </summary>
        public string CaracteristicaAdicionalTransporte { get; set; }

        /// <summary>
        /// Características Adicionais do Serviço Ex.: ENTREGAR O DOCUMENTO AO DESTINATARIO (EXIGÊNCIA DO CLIENTE), CTRC FOI CANCELADO EM VIRTUDE DO PESO TOTAL DAS MERCADORIAS SER SUPERIOR A 30 TONELADAS.
        /// </summary>
        public string CaracteristicaAdicionalServico { get; set; }

        /// <summary>
        /// Nome do Funcionário
        /// </summary>
        public string NomeFuncionarioEmissor { get; set; }

        /// <summary>
        /// Síglas da UF e Nome do Município correspondente para calculo.
        /// </summary>
        public FluxoCarga FluxoCarga { get; set; }

        /// <summary>
        /// Informações da Entrega do CT-e.
        /// </summary>
        public Entrega Entrega { get; set; }

        /// <summary>
        /// Informações do Origem do Calculo do Frete.
        /// </summary>
        public Municipio OrigemCalculoFrete { get; set; }

        /// <summary>
        /// Informações do Destino do Calculo de Frete.
        /// </summary>
        public Municipio DestinoCalculoFrete { get; set; }

        /// <summary>
        /// Observações Gerais.
        /// </summary>
        public string ObservacoesGerais { get; set; }

        /// <summary>
        /// Observações Do Contribuinte.
        /// </summary>
        public List<ObservacoesContribuinte> ObservacoesContribuinte { get; set; }

        /// <summary>
        /// Observações do Fisco.
        /// </summary>
        public List<ObservacoesFisco> ObservacoesFisco { get; set; }

    }
}
