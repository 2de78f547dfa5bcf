using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Classe para informar os dados do Destinatario
    /// </summary>
    public class Destinatario : Pessoa
    {
        /// <summary>
        /// ID Estrangeiro
        /// </summary>
        public string Estrangeiro { get; set; }

        /// <summary>
        /// Endereço do Destinatario
        /// </summary>
        public Endereco Endereco { get; set; }

        /// <summary>
        /// Indicador da IE do destinatário
        /// </summary>
        public IndicadorIEDestinatario IndicadorIEDestinatario { get; set; }

        /// <summary>
        /// Este campo deve ser preenchido com o código da SUFRAMA, 
        /// composto de dois dígitos para a unidade da federação e seis dígitos numéricos.
        ///
        /// Utilizado nas operações com vendas para as áreas com ICMS diferenciado, tais como: 
        /// Amazônia Ocidental (Amazonas, Acre, Rondônia e Roraima), as Áreas de Livre Comércio da Amazônia 
        /// e o Estado do Amapá (Lei nº 8.387/91, arts. 9º e 11).
        /// </summary>
        public string SUFRAMA { get; set; }

        /// <summary>
        /// Campo FACULTATIVO
        /// </summary>
        public string IM { get; set; }
    }
}
