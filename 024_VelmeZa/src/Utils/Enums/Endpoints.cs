/*
 * Maps each endpoint member to a relative path stored in its Description attribute, so the path
 * can be read from the member by reflection. Every value is set explicitly and each one is unique,
 * running from 0 to 8. Adding or moving members therefore doesn't renumber the existing ones.
 */
using System.ComponentModel;

namespace VelmeZa.Utils.Enums;

public enum Endpoints
{
    #region Arquivos
    [Description("v1/Arquivos/InserirAnexoDocumento")]
    InserirAnexoDocumento = 0,
    #endregion Arquivos

    #region Q-Drive
    /// <summary>
    /// The Nfe query is on a v1 path, while the Nfse and Cte queries, values 7 and 8, use v2 paths.
    /// </summary>
    [Description("v1/ConsultaNfeRegistroseXMLs")]
    ConsultaNfeRegistroXml = 1,
    #endregion Q-Drive

    #region Edoc
    [Description("v2/EDoc/Pastas")]
    ConsultarPasta = 2,
    #endregion Edoc

    #region Access
    [Description("v2/Autenticacao/login")]
    Login = 3,

    [Description("v2/Usuarios/Empresas")]
    UsuarioEmpresa = 4,

    [Description("v2/Usuarios/Escritorios")]
    UsuarioCliente = 5,
    #endregion Access

    #region Edoc
    /// <summary>
    /// This is the second Edoc region: members are ordered by value, not grouped by region.
    /// </summary>
    [Description("v2/EDoc/Usuarios")]
    CadastrarDocumento = 6,
    #endregion Edoc

    #region Qdrive
    [Description("v2/QDrive/Nfse/registros-com-xmls")]
    ConsultaNfseRegistroXml = 7,

    [Description("v2/QDrive/CTe/registros-com-xmls")]
    ConsultaCteRegistroXml = 8,
    #endregion Qdrive
}
