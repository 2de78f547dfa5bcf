' Declares the private, per-instance state of a Windows Forms form: an OLE DB data adapter, a
' group of Boolean flags, an integer, a string and two service references, all of which start at
' their default values for each new form.
#Region "Option"

Imports System.Data.OleDb
Imports System.Diagnostics.Eventing.Reader
Imports System.Globalization.CultureInfo
Imports System.Math
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.MivorioNotaFiscais
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.VeiculoManutencao
Imports Mivorio.Empresarial.Negocios.WMS
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.FormBase
Imports calviFen.DeclaracaoImportacao
Imports Mivorio.Empresarial.Negocios.MivorioNotaFiscal
Imports Mivorio.Empresarial.TalsaRo
Imports System.Net.WebRequestMethods
Imports calviFen.IntegracaoContabil
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

#Region "Declarations"

#Region "Sets"

#End Region

#Region "Gets"

#End Region

#Region "Ado"

#End Region

#Region "DataSets"

#End Region

#Region "BindingSources"

#End Region

#Region "DataAdapters"

    ''' <summary>
    ''' Dim at class level makes this adapter Private to the form, and it stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Dim Dt_Adapter As OleDbDataAdapter

#End Region

#Region "Strings"

#End Region

#Region "Booleans"

    ''' <summary>
    ''' These flags default to False, so each one reads as off until it is set.
    ''' </summary>
    Dim X_Usa_Restricao As Boolean
    Dim X_OBS_Carteira_NF As Boolean
    Dim X_OBS_FrPagto_NF As Boolean
    Dim X_OBS_Vendedor_NF As Boolean
    Dim X_Agrupar As Boolean
    Dim X_Serie_NFE As Boolean
    Dim X_Serie_NFSE As Boolean
    ''' <summary>
    ''' Although it sits among the Boolean flags, this is an Integer and starts at 0.
    ''' </summary>
    Dim Nr_Tributacao As Integer
    ''' <summary>
    ''' This is kept as a String rather than a number, so it starts as Nothing.
    ''' </summary>
    Dim Pr_Credito_Simples_Nacional As String
    Dim X_Ordem_Alfabetica As Boolean


#End Region

#Region "Vetores"

#End Region

    ''' <summary>
    ''' Both service references start as Nothing, so using either before it is assigned throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim _itemLancamentoServico As ItemLancamentoServico
    Dim _reformaTributariaServico As ReformaTributariaServico

#End Region

End Class
