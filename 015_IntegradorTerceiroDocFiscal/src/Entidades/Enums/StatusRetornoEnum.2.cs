namespace IntegradorTerceiroDocFiscal.Entidades.Enums
{
    /// <summary>
    /// Values equal the HTTP codes so status codes can be cast straight to this enum.
    /// </summary>
    public enum StatusRetornoEnum
    {
        Ok = 200,
        Criado = 201,
        Processamento = 202,
        BadRequest = 400,
        SemAutorizacao = 401,
        NaoEncontrado = 404,
        Conflito = 409
    }
}
