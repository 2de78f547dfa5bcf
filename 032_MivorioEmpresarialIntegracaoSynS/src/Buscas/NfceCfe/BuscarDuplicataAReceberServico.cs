/*
 * Returns one segment per sale row with the given code, with its coupon number as the receivable
 * number; an unknown code gives an empty list.
 */
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.NfceCfe;

public class BuscarDuplicataAReceberServico
{
    private readonly BancoContextoBase _contexto;

    public BuscarDuplicataAReceberServico(BancoContextoBase contexto)
    {
        _contexto = contexto;
    }

    public List<DuplicataSegmento> Buscar(int codigo)
    {
        return (from cteLancamentos in _contexto.LancamentoPdv
            where cteLancamentos.CodigoPdv == codigo
            select new DuplicataSegmento
         {
             Duplicata = cteLancamentos.NumeroCupomFiscal
         }).ToList();
    }
}
