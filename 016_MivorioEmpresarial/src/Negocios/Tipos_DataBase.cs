namespace Mivorio.Empresarial.Negocios.Tipos_DataBase
{
    /// <summary>Where a recordset's cursor lives, with the values of ADODB's CursorLocationEnum the screens assign it to.</summary>
    public enum CursorLocationEnum
    {
        adUseServer = 2,
        adUseClient = 3,
    }
}
