using System.Collections.Generic;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Estoque.Transferencia
{
    /// <summary>Warehouse transfers (TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS and _ITENS) of the company and branch.</summary>
    public class TransferenciaAlmoxarifadoServico
    {
        /// <summary>The status of a transfer not yet carried out (TBL_STATUS).</summary>
        private const int StatusPendente = 1;

        private readonly BancoContextoBase _contexto;
        private readonly int _codigoEmpresa;
        private readonly int _codigoFilial;

        public TransferenciaAlmoxarifadoServico(BancoContextoBase contexto, int codigoEmpresa, int codigoFilial)
        {
            _contexto = contexto;
            _codigoEmpresa = codigoEmpresa;
            _codigoFilial = codigoFilial;
        }

        /// <summary>The material's items of the branch's pending transfers, oldest first.</summary>
        public IEnumerable<TransferenciaMaterialAlmoxarifadoItens> BuscarTodasTransferenciasPendentes(int codigoMaterial)
        {
            return _contexto.Consultar<TransferenciaMaterialAlmoxarifadoItens>(
                "SELECT I.CD_TRANSFERENCIA AS CodigoTransferencia, I.CD_ITEM AS CodigoItem, I.NR_QUANTIDADE AS Quantidade, " +
                "I.CD_ALMOXARIFADO_SAIDA AS CodigoAlmoxarifadoSaida, I.CD_ALMOXARIFADO_ENTRADA AS CodigoAlmoxarifadoEntrada " +
                "FROM TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS I INNER JOIN TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS T ON T.CD_TRANSFERENCIA = I.CD_TRANSFERENCIA " +
                "WHERE I.CD_MATERIAL = @material AND T.CD_EMPRESA = @empresa AND T.CD_FILIAL = @filial AND T.CD_STATUS = @pendente ORDER BY I.CD_TRANSFERENCIA, I.CD_ITEM",
                new DataParameter("material", codigoMaterial), new DataParameter("empresa", _codigoEmpresa), new DataParameter("filial", _codigoFilial),
                new DataParameter("pendente", StatusPendente));
        }
    }

    /// <summary>A pending transfer item as the pending-transfers grid shows it (the warehouse names are filled by the screen).</summary>
    public class TransferenciaMaterialAlmoxarifadoItens
    {
        public int CodigoTransferencia { get; set; }
        public int CodigoItem { get; set; }
        public decimal Quantidade { get; set; }
        public int CodigoAlmoxarifadoSaida { get; set; }
        public string DescricaoAlmoxarifadoSaida { get; set; }
        public int CodigoAlmoxarifadoEntrada { get; set; }
        public string DescricaoAlmoxarifadoEntrada { get; set; }
    }
}
