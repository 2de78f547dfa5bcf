/*
 * HTTP statuses that RestServiceBase handles; each value equals the numeric code, so a status
 * casts straight to it.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.Enums
{
    public enum StatusRetornoEnum : int
    {
        Ok = 200,

        Criado = 201,

        Processamento = 202,

        BadRequest = 400,

        SemAutorizacao = 401,

        NaoEncontrado = 404,

        Conflito = 409,

    }
}
