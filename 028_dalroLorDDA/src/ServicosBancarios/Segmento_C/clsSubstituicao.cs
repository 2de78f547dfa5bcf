/*
 * Agency and account numbers are stored as int, so leading zeros are not kept; their check digits
 * are strings.
 */
namespace dalroLor_DDA.ServicosBancarios.Segmento_C
{
    public class clsSubstituicao
    {
        public virtual int Agencia { get; set; }

        public virtual string DvConta { get; set; }

        public virtual int ContaCorrente { get; set; }

        public virtual string DvAgenciaConta { get; set; }

        public virtual string DvAgencia { get; set; }
    }
}
