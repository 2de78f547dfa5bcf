' Holds the state and setup of a Windows Forms form: ADODB recordsets, string and nullable integer
' fields, service objects and an X.509 certificate, plus its constructor and disposal.
Option Explicit On
Option Strict On

Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas.Criptografias
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Bases.Interfaces.Repositories
Imports Mivorio.Empresarial.Entities.Classes.Faturamento
Imports Mivorio.Empresarial.Entities.Classes.Faturamento.Relacionamentos
Imports Mivorio.Empresarial.Entities.UnitOfWork
Imports Mivorio.Empresarial.Infraestrutura.IntegracaoFendaNor.Utils
Imports Mivorio.Empresarial.Negocios.Integracoes.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios.Funcoes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_NFSe_Configuracoes
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Both recordsets are created when the form is constructed, so they are not Nothing before
    ''' first use unless reassigned.
    ''' </summary>
    Dim TbNFeConfiguracoes As Recordset = New Recordset
    Dim TbPermissoes As Recordset = New Recordset
    Dim Ds_Software_NFSE As String = ""
    ''' <summary>
    ''' With an upper bound of 0, each array starts with exactly one element, which is Nothing;
    ''' holding more needs ReDim.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Private criptografiaServico As CriptografiaServico = New CriptografiaServico()
    Private dsSoftwareNFSe As String
    Private codigoMunicipio As String
    Private _codigoSimplesNacional As Integer = 0
    ''' <summary>
    ''' Nothing means no value has been set, which differs from zero, the starting value of
    ''' _codigoSimplesNacional.
    ''' </summary>
    Private _codigoSimplesNacionalAtual As Integer? = Nothing
    Private _codigoSimplesNacionalAtividade As ENFSeSimplesNacionalAtividade = Nothing
    Private _codigoRegimeEspecial As Integer? = Nothing
    Private nfse As jalneMex.nfse
    Private _apiTalsaRo As TalsaRoServico
    Private _contexto As BancoContextoBase
    Private _certificadoDigital As System.Security.Cryptography.X509Certificates.X509Certificate2

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The component container is released only on explicit disposal, not when called from
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base form is still disposed even if disposing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
