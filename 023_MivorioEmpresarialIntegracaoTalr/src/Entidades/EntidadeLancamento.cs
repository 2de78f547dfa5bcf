/*
 * Plain traveller record with no JSON attributes, holding a CPF and identity document data
 * alongside an Estrangeiro flag.
 */
using System;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class EntidadeLancamento
    {
        public int Codigo;
        public int CodigoPais;
        public string CPF;
        public DateTime DataNascimento;
        public bool Estrangeiro;
        public string NumeroDocumento;
        public string NomeNoDocumento;
        public int TipoDocumento;
    }
}
