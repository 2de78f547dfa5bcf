using System;
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Contabilidade
{
    public class BuscaContabilidade
    {
        private readonly BancoContextoBase _contexto;

        public BuscaContabilidade(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }
    }
}
