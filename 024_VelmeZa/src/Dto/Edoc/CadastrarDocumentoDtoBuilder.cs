/*
 * Assembles a CadastrarDocumentoDto through chained calls on one mutable instance created in the
 * constructor. The setters route through Assign, which runs the assignment and returns the
 * builder. The company helpers append EmpresaDto and UsuarioDto entries. Build returns that same
 * instance rather than a copy, so any builder call made after Build also changes the object
 * already returned.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace VelmeZa.Dto.Edoc;

public class CadastrarDocumentoDtoBuilder
{
    /// <summary>
    /// The single instance every method mutates. It is protected, so derived builders can work on
    /// it directly.
    /// </summary>
    protected CadastrarDocumentoDto _documento;

    public CadastrarDocumentoDtoBuilder()
    {
        _documento = new CadastrarDocumentoDto();
    }

    /// <summary>
    /// Always appends a new entry, even when empresaId is already present: two calls of
    /// AddEmpresa(7) give two entries for company 7. The usuarios list is stored by reference, so
    /// later AddUsuario calls add to the caller's list.
    /// </summary>
    public CadastrarDocumentoDtoBuilder AddEmpresa(int empresaId, List<UsuarioDto> usuarios = null)
    {
        _documento.Empresas ??= new List<EmpresaDto>();

        var empresa = new EmpresaDto
        {
            EmpresaId = empresaId,
            Usuarios = usuarios ?? new List<UsuarioDto>()
        };

        _documento.Empresas.Add(empresa);
        return this;
    }

    /// <summary>
    /// Adds the email to the first entry with a matching EmpresaId, or creates that entry when none
    /// exists. For example, AddUsuario(7, e) on an empty list creates {7, [e]}; a second call,
    /// AddUsuario(7, f), gives {7, [e, f]}.
    /// </summary>
    public CadastrarDocumentoDtoBuilder AddUsuario(int empresaId, string email)
    {
        var empresa = _documento.Empresas.FirstOrDefault(e => e.EmpresaId == empresaId);

        if (empresa is null)
        {
            empresa = new EmpresaDto
            {
                EmpresaId = empresaId,
                Usuarios = new List<UsuarioDto>()
            };

            _documento.Empresas ??= new List<EmpresaDto>();
            _documento.Empresas.Add(empresa);
        }

        empresa.Usuarios.Add(new UsuarioDto { Email = email });
        return this;
    }

    /// <summary>
    /// Returns the live instance, not a snapshot of it.
    /// </summary>
    public CadastrarDocumentoDto Build()
    {
        return _documento;
    }

    public CadastrarDocumentoDtoBuilder SetAnexoId(string anexoId)
    {
        return Assign(anexoId, v => _documento.AnexoId = v);
    }

    public CadastrarDocumentoDtoBuilder SetAssunto(string assunto)
    {
        return Assign(assunto, v => _documento.Assunto = v);
    }

    public CadastrarDocumentoDtoBuilder SetCodigoPasta(int codigoPasta)
    {
        return Assign(codigoPasta, v => _documento.CodigoPasta = v);
    }

    public CadastrarDocumentoDtoBuilder SetCodigoUsuarioCliente(int codigoUsuarioCliente)
    {
        return Assign(codigoUsuarioCliente, v => _documento.CodigoUsuarioCliente = v);
    }

    /// <summary>
    /// The DateTime is stored into a nullable property, so once it is set it can't be cleared back
    /// to null through the builder.
    /// </summary>
    public CadastrarDocumentoDtoBuilder SetDataCompetencia(DateTime dataCompetencia)
    {
        return Assign(dataCompetencia, v => _documento.DataCompetencia = v);
    }

    public CadastrarDocumentoDtoBuilder SetDataVencimento(DateTime dataVencimento)
    {
        return Assign(dataVencimento, v => _documento.DataVencimento = v);
    }

    public CadastrarDocumentoDtoBuilder SetObservacao(string observacao)
    {
        return Assign(observacao, v => _documento.Observacao = v);
    }

    public CadastrarDocumentoDtoBuilder SetValor(decimal valor)
    {
        return Assign(valor, v => _documento.Valor = v);
    }

    /// <summary>
    /// Runs the given setter on the value and returns this, which lets every Set method chain;
    /// later calls overwrite earlier ones.
    /// </summary>
    private CadastrarDocumentoDtoBuilder Assign<T>(T value, Action<T> assign)
    {
        assign(value);
        return this;
    }
}
