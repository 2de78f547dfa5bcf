/*
 * Public entry point that builds an Autofac container from a base URL and an identifier and
 * exposes fiscal-document, attachment, user, folder and document-registration operations. Each
 * service is resolved lazily on its first use and then kept for the life of the object. Most
 * operations clear the shared notification handle and record a failure for each input check that
 * does not pass. If any check fails, they return that handle without calling the service;
 * otherwise they return whatever handle the service returns. ConsultarPastas skips both clearing
 * and validation and calls its service directly.
 */
using Autofac;
using VelmeZa.Contracts.Arquivos;
using VelmeZa.Contracts.Edoc;
using VelmeZa.Contracts.GerenciadorUsuarios;
using VelmeZa.Contracts.NotificationHandle;
using VelmeZa.Contracts.Q_Drive;
using VelmeZa.Dto.Edoc;
using VelmeZa.Ioc;
using VelmeZa.Utils;
using VelmeZa.Utils.Enums;
using System;
using System.Collections.Generic;
using System.Linq;

namespace VelmeZa
{

    /// <summary>
    /// Classe responsável pela integração com a API.
    /// </summary>
    public sealed class VelmeZaLoad : LoadAutoFac
    {

        /// <summary>
        /// Container built from the url and mivorioId; every service below is resolved from it.
        /// </summary>
        private readonly IContainer _container;

        private readonly Lazy<IConsultaRegistroXmlService> _consultaNfeService;

        private readonly Lazy<IInserirAnexoDocumentoService> _inserirAnexoService;

        private readonly Lazy<IConsultarUsuarioEmpresaService> _consultarUsuarioService;

        private readonly Lazy<IConsultarPastasService> _consultarPastasService;

        private readonly Lazy<ICadastrarDocumentoService> _cadastrarDocumentoService;

        private readonly Lazy<ICadastrarDocumentoComAnexoService> _cadastrarDocumentoComAnexoService;

        private readonly Lazy<IConsultarUsuarioClienteService> _consultarUsuarioClienteService;

        private readonly Lazy<INotificationHandle> _notification;


        /// <summary>
        /// Inicializa uma nova instância da classe <see cref="VelmeZaLoad"/>.
        /// </summary>
        public VelmeZaLoad(string url, string mivorioId)
        {
            // The container is built first because each Lazy field below captures it in its
            // resolve delegate.
            _container = Load(url, mivorioId);
            // Nothing is resolved here. Each Lazy resolves its service on the first access to
            // Value, so a registration problem shows up at that call rather than at construction.
            _consultaNfeService = new Lazy<IConsultaRegistroXmlService>(_container.Resolve<IConsultaRegistroXmlService>);
            _inserirAnexoService = new Lazy<IInserirAnexoDocumentoService>(_container.Resolve<IInserirAnexoDocumentoService>);
            _consultarUsuarioService = new Lazy<IConsultarUsuarioEmpresaService>(_container.Resolve<IConsultarUsuarioEmpresaService>);
            _consultarPastasService = new Lazy<IConsultarPastasService>(_container.Resolve<IConsultarPastasService>);
            _cadastrarDocumentoService = new Lazy<ICadastrarDocumentoService>(_container.Resolve<ICadastrarDocumentoService>);
            _cadastrarDocumentoComAnexoService = new Lazy<ICadastrarDocumentoComAnexoService>(_container.Resolve<ICadastrarDocumentoComAnexoService>);
            _consultarUsuarioClienteService = new Lazy<IConsultarUsuarioClienteService>(_container.Resolve<IConsultarUsuarioClienteService>);
            // This handle collects the input-validation failures reported by the methods below.
            _notification = new Lazy<INotificationHandle>(_container.Resolve<INotificationHandle>);
        }

        /// <summary>
        /// Consulta o registro XML de documentos fiscais.
        /// </summary>
        public INotificationHandle ConsultaRegistroXml(DateTime dataInicio, DateTime dataFinal, string cnpj, DocFiscais docFiscal)
        {
            // Clearing first drops failures left over from an earlier call on the same handle, so
            // each call reports only its own checks.
            _notification.Value.ClearNotification();
            // IsCpfOrCnpj only counts digits, so any input with 11 or 14 digits passes. For
            // example, "123.456.789-01" has 11 digits and is accepted.
            if (!ValidatingValues.IsCpfOrCnpj(cnpj)) _notification.Value.AddNotificationFailure("Erro", "CNPJ ou CPF inválido.");
            if (!ValidatingValues.ExistingValue(dataInicio)) _notification.Value.AddNotificationFailure("Erro", "Data inicial inválida.");
            if (!ValidatingValues.ExistingValue(dataFinal)) _notification.Value.AddNotificationFailure("Erro", "Data final inválida.");
            // Equal start and end dates are allowed; only a start date after the end date fails.
            if (dataInicio > dataFinal) _notification.Value.AddNotificationFailure("Erro", "Período inicial é maior que o final.");

            // The service call is skipped when any of the checks above fails for this call.
            if (_notification.Value.ExistingFailure)
                return _notification.Value;

            // The service fetches its own token and catches its own exceptions, so any failure
            // from this point on arrives on the handle the service returns.
            return _consultaNfeService.Value.ConsultaRegistroXml(dataInicio, dataFinal, cnpj, docFiscal);
        }

        /// <summary>
        /// Insere os anexos no documento.
        /// </summary>
        public INotificationHandle InserirAnexoDocumento(IReadOnlyCollection<byte[]> files)
        {
            _notification.Value.ClearNotification();
            // ExistingValue(object) only tests for null here, so an empty collection passes and
            // reaches the service.
            if (!ValidatingValues.ExistingValue(files)) _notification.Value.AddNotificationFailure("Erro", "A coleção de arquivos não pode ser nula.");

            if (_notification.Value.ExistingFailure)
                return _notification.Value;

            return _inserirAnexoService.Value.InserirAnexoDocumento(files);
        }

        /// <summary>
        /// Consulta os dados de usuário da empresa.
        /// </summary>
        public INotificationHandle ConsultarUsuarioEmpresa(string email)
        {
            _notification.Value.ClearNotification();
            if (!ValidatingValues.IsValidEmail(email)) _notification.Value.AddNotificationFailure("Eroo", "E-mail não é válido.");

            if (_notification.Value.ExistingFailure)
                return _notification.Value;

            return _consultarUsuarioService.Value.ConsultarUsuarioEmpresa(email);
        }

        /// <summary>
        /// Consulta os dados de usuário Cliente.
        /// </summary>
        public INotificationHandle ConsultarUsuarioCliente(string email)
        {
            _notification.Value.ClearNotification();
            // This uses the same e-mail check as ConsultarUsuarioEmpresa, so an invalid address
            // never reaches the API.
            if (!ValidatingValues.IsValidEmail(email)) _notification.Value.AddNotificationFailure("Eroo", "E-mail não é válido.");

            if (_notification.Value.ExistingFailure)
                return _notification.Value;

            return _consultarUsuarioClienteService.Value.ConsultarUsuarioCliente(email);
        }

        /// <summary>
        /// Consulta as pastas habilitadas.
        /// </summary>
        public INotificationHandle ConsultarPastas() => _consultarPastasService.Value.ConsultarPastas();

        /// <summary>
        /// Cadastra o documento utilizando um nome de anexo específico.
        /// </summary>
        public INotificationHandle CadastrarDocumento(CadastrarDocumentoDto cadastrarDocumento)
        {
            // Every check runs, so several failures can come back together. For example, a blank
            // Assunto and a CodigoPasta of 0 produce two entries.
            _notification.Value.ClearNotification();
            if (!ValidatingValues.ExistingValue(cadastrarDocumento.Assunto)) _notification.Value.AddNotificationFailure("Erro", "Assunto é obrigatório.");
            if (cadastrarDocumento.Empresas == null || !cadastrarDocumento.Empresas.Any()) _notification.Value.AddNotificationFailure("Erro", "É obrigatório informar ao menos uma empresa.");
            // A zero or negative EmpresaId fails. The null guard keeps this check and the next two
            // from throwing when Empresas is null, a case the check above already reports.
            if (cadastrarDocumento.Empresas != null && cadastrarDocumento.Empresas.Any(x => x.EmpresaId <= 0)) _notification.Value.AddNotificationFailure("Erro", "O código da empresa deve ser um número positivo.");
            // A null or empty Usuarios list on any company fails. ExistingValue is evaluated
            // first, so Any() is never called on null.
            if (cadastrarDocumento.Empresas != null && cadastrarDocumento.Empresas.Any(x => !ValidatingValues.ExistingValue(x.Usuarios) || !x.Usuarios.Any())) _notification.Value.AddNotificationFailure("Erro", "Cada empresa deve conter ao menos um usuário associado.");
            // Every user of every company must pass IsValidEmail. Companies with null Usuarios are
            // skipped here because the previous check already reported them.
            if (cadastrarDocumento.Empresas != null && cadastrarDocumento.Empresas.Any(x => x.Usuarios != null && x.Usuarios.Any(y => !ValidatingValues.IsValidEmail(y.Email)))) _notification.Value.AddNotificationFailure("Erro", "Todos os usuários devem possuir um e-mail válido.");
            // AnexoId must pass ExistingValue. This is the one requirement of this method that
            // CadastrarDocumentoComAnexo replaces with Arquivos.
            if (!ValidatingValues.ExistingValue(cadastrarDocumento.AnexoId)) _notification.Value.AddNotificationFailure("Erro", "Código do anexo é obrigatório.");
            // Written as !(x > 0) so that zero and negative codes both fail.
            if (!(cadastrarDocumento.CodigoPasta > 0)) _notification.Value.AddNotificationFailure("Erro", "Código da Pasta é obrigatório e deve ser maior que zero.");
            if (!(cadastrarDocumento.CodigoUsuarioCliente > 0)) _notification.Value.AddNotificationFailure("Erro", "Código do Usuário Cliente é obrigatório e deve ser maior que zero.");

            if (_notification.Value.ExistingFailure)
                return _notification.Value;

            return _cadastrarDocumentoService.Value.CadastrarDocumento(cadastrarDocumento);
        }


        /// <summary>
        /// Cadastra o documento utilizando os arquivos na estrutura de bytes.
        /// </summary>
        public INotificationHandle CadastrarDocumentoComAnexo(CadastrarDocumentoComAnexoDto cadastrarDocumento)
        {
            // Runs the same checks as CadastrarDocumento, except that a check on Arquivos takes
            // the place of the AnexoId check.
            _notification.Value.ClearNotification();
            if (!ValidatingValues.ExistingValue(cadastrarDocumento.Assunto)) _notification.Value.AddNotificationFailure("Erro", "Assunto é obrigatório.");
            if (cadastrarDocumento.Empresas == null || !cadastrarDocumento.Empresas.Any()) _notification.Value.AddNotificationFailure("Erro", "É obrigatório informar ao menos uma empresa.");
            if (cadastrarDocumento.Empresas != null && cadastrarDocumento.Empresas.Any(x => x.EmpresaId <= 0)) _notification.Value.AddNotificationFailure("Erro", "O código da empresa deve ser um número positivo.");
            if (cadastrarDocumento.Empresas != null && cadastrarDocumento.Empresas.Any(x => !ValidatingValues.ExistingValue(x.Usuarios) || !x.Usuarios.Any())) _notification.Value.AddNotificationFailure("Erro", "Cada empresa deve conter ao menos um usuário associado.");
            if (cadastrarDocumento.Empresas != null && cadastrarDocumento.Empresas.Any(x => x.Usuarios != null && x.Usuarios.Any(y => !ValidatingValues.IsValidEmail(y.Email)))) _notification.Value.AddNotificationFailure("Erro", "Todos os usuários devem possuir um e-mail válido.");
            if (!(cadastrarDocumento.CodigoPasta > 0)) _notification.Value.AddNotificationFailure("Erro", "Código da Pasta é obrigatório e deve ser maior que zero.");
            if (!(cadastrarDocumento.CodigoUsuarioCliente > 0)) _notification.Value.AddNotificationFailure("Erro", "Código do Usuário Cliente é obrigatório e deve ser maior que zero.");
            // As in InserirAnexoDocumento, a non-string Arquivos fails only when it is null, so an
            // empty collection passes.
            if (!ValidatingValues.ExistingValue(cadastrarDocumento.Arquivos)) _notification.Value.AddNotificationFailure("Erro", "A coleção de arquivos não pode ser nula.");

            if (_notification.Value.ExistingFailure)
                return _notification.Value;

            return _cadastrarDocumentoComAnexoService.Value.CadastrarDocumentoComAnexo(cadastrarDocumento);
        }

    }
}
