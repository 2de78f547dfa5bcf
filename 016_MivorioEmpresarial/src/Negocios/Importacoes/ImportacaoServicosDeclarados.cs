namespace Mivorio.Empresarial.Negocios.Importacoes.NFCom
{
    /// <summary>The NFCom import service the NFCom import screens hold a field of; they call none of its members.</summary>
    public class ImportarNFComServico
    {
    }
}

namespace Mivorio.Empresarial.Negocios.Importacoes.NFe
{
    /// <summary>The import-item service the NFCom import screens hold a field of; they call none of its members.</summary>
    public class ImportacaoNFeItemServico
    {
    }
}

namespace Mivorio.Empresarial.Negocios.Importacoes.NFCe
{
    /// <summary>The NFC-e import service the NFC-e import screen holds a field of; it calls none of its members.</summary>
    public class ImportarNFCeServico
    {
    }
}
