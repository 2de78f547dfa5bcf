using LinqToDB.Mapping;
using Mivorio.Empresarial.Bibliotecas.Criptografias;

namespace Mivorio.Empresarial.Entities.Padroes
{
    /// <summary>The licence row (TBL_CONFIGURACOES_PERSONALIZACAO) as far as the online support reads it.</summary>
    [Table("TBL_CONFIGURACOES_PERSONALIZACAO")]
    public class ConfiguracoesPersonalizacao
    {
        [Column("CD_ID"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("NR_CNPJCPF")]
        public string CnpjCpf { get; set; }

        /// <summary>The program's customer id, ciphered as the other licence fields are.</summary>
        [Column("CD_ID_MIVORIO")]
        public string IdMivorio { get; set; }

        [Column("CD_REVENDA_MIVORIO")]
        public string RevendaMivorio { get; set; }

        [Column("DS_REVENDA")]
        public string Revenda { get; set; }

        /// <summary>The customer id in plain text ("" when it can't be read).</summary>
        public string DesencriptarIdMivorio()
        {
            return string.IsNullOrWhiteSpace(IdMivorio) ? "" : new CriptografiaServico().Decifra(IdMivorio);
        }
    }
}
