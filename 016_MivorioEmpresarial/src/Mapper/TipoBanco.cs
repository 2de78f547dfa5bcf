namespace Mivorio.Mapper.Enumeradores
{
    /// <summary>The database dialect a GeradorSql writes its statements for.</summary>
    public enum TipoBanco
    {
        SqlServer
    }
}
