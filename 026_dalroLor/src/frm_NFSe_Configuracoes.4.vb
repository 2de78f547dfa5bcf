' Handles field events and API calls for the NFS-e settings form. The Simples Nacional rate box is
' kept numeric and reformatted. The certificate password is checked in a way that depends on the
' method chosen in cmbUtilizarApi, and changing that choice rebuilds the special-regime items. Two
' async helpers call _apiTalsaRo: one fills cmbVersaoNFSe and selects the stored version, the
' other registers the branch and its certificate and then updates the NFS-e configuration. Both
' helpers catch every exception, show it in a message box and return False, so callers learn the
' outcome only from the Boolean.
Imports System.ComponentModel
Imports System.Text
Imports ADODB
Imports VelmeZa
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Certificado
Imports Mivorio.Empresarial.Negocios.ESocial
Imports Mivorio.Empresarial.Negocios.Integracoes.NotaFacil.Interfaces
Imports Mivorio.Empresarial.Negocios.Integracoes.TalsaRo
Imports Mivorio.Empresarial.TalsaRo.Documentos
Imports Mivorio.Empresarial.TalsaRo.Entidades.Cliente
Imports Mivorio.Empresarial.TalsaRo.Entidades.Empresa
Imports Mivorio.Empresarial.TalsaRo.Entidades.Enderecos
Imports Mivorio.Empresarial.TalsaRo.Entidades.Municipio
Imports Mivorio.Empresarial.TalsaRo.Enums
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.MercosMobile.Negocios.Integracoes.SoftHouse.Cliente

Partial Public Class frm_NFSe_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "Código para consistir valores das aliquotas para Simples Nacional"

    Private Sub txt_Aliquota_Simples_Nacional_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Aliquota_Simples_Nacional.LostFocus
        Call Procedures.SemFocus(Me, txt_Aliquota_Simples_Nacional, 1)
    End Sub

    Private Sub txt_Aliquota_Simples_Nacional_KeyPress(ByVal sender As System.Object, ByVal e As KeyPressEventArgs) Handles txt_Aliquota_Simples_Nacional.KeyPress
        ' The typed key is replaced by whatever character Funcoes.NumerosD returns for its code
        ' and the current text. The text is read from Me.ActiveControl, not from sender.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_Simples_Nacional_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota_Simples_Nacional.Validating
        ' Text equal to Variaveis.txt_DescCampo is left untouched.
        If Not txt_Aliquota_Simples_Nacional.Text = Variaveis.txt_DescCampo Then

            ' Non-numeric input becomes 0 before formatting, so the CDbl below cannot fail.
            If Not IsNumeric(txt_Aliquota_Simples_Nacional.Text) Then
                txt_Aliquota_Simples_Nacional.Text = 0
            End If

            ' Standard formatting uses the current culture with two decimals and grouping, so
            ' under a Brazilian culture 1234,5 becomes 1.234,50. e.Cancel is never set, so focus
            ' always leaves.
            txt_Aliquota_Simples_Nacional.Text = Format(CDbl(txt_Aliquota_Simples_Nacional.Text), "Standard")

        End If
    End Sub

#End Region

    Private Sub txtSenhaCertificado_Validating(sender As Object, e As CancelEventArgs) Handles txtSenhaCertificado.Validating
        ' Only indexes 2 and 5 are checked. Any other method skips validation entirely.
        Select Case cmbUtilizarApi.SelectedIndex
            Case 2
                ' Index 2 checks only when the password is empty and a branch is filled in.
                If txtSenhaCertificado.Text = "" AndAlso txt_Filial.Text <> "" Then
                    'Necessario fazer o teste de cadastro antes com o NotaFiscalEmpresaServico
                    Dim objResultado As Integracoes.NotaFacil.NotaFiscalEmpresaServico = New Integracoes.NotaFacil.NotaFiscalEmpresaServico(RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, txt_Filial.Text)
                    ' On a failed check, the text returned by DeletarCertificado is shown and the
                    ' success label is cleared.
                    If objResultado.ValidaCadastroCertificado = False Then
                        MsgBox(objResultado.DeletarCertificado, MsgBoxStyle.Information, My.Application.Info.Title)
                        lbl_CadastradoSucesso.Text = ""
                        Exit Sub
                    End If
                End If
            Case 5
                If txtSenhaCertificado.Text = "" Then
                    ' Index 5 requires a password. The error icon stays on the shared
                    ' ErrorProvider until a later pass finds the box filled.
                    Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtSenhaCertificado, "A senha do certificado é obrigatório utilizando API Mivorio DocFiscais.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
                ' Only the error set for this box is removed from the main form's shared
                ' ErrorProvider.
                My.Forms.frm_Principal.ErrorProvider.SetError(txtSenhaCertificado, "")
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub cmbUtilizarApi_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbUtilizarApi.SelectedValueChanged
        ' The special-regime list depends on both this combo and the current tributação index, so
        ' it is rebuilt on every method change.
        ReorganizarItensRegimeEspecial(cmb_Tipo_Tributacao_Prestador.SelectedIndex)
    End Sub

    Private Function RetornarTextoApiDescontinuada() As String
        Dim mensagem As StringBuilder = New StringBuilder()

        ' Each bare AppendLine adds an empty line between paragraphs.
        mensagem.AppendLine("Atenção: O método de emissão de NFS-e selecionado não é suportado!")
        mensagem.AppendLine()
        mensagem.AppendLine("Para garantir a conformidade fiscal e a adequação às novas regras da reforma tributária,")
        mensagem.AppendLine("o sistema permite apenas a utilização dos seguintes métodos de emissão:")
        mensagem.AppendLine()
        mensagem.AppendLine("- API TecnoSpeed")
        mensagem.AppendLine("- DocsFiscais")
        mensagem.AppendLine()
        mensagem.AppendLine("Selecione um dos métodos suportados para prosseguir com a configuração.")
        mensagem.AppendLine()
        mensagem.AppendLine("Em caso de dúvidas, entre em contato com nosso suporte para auxílio.")

        Return mensagem.ToString()

    End Function

    Private Async Function CarregarVersoesMunicipioAsync() As Task(Of Boolean)
        Try
            ' The versions are awaited before the combo is touched, so a failed call leaves its
            ' previous items in place.
            Dim versoes As List(Of ResultadoVersoesMunicipio) = Await _apiTalsaRo.ObterVersoesIdMunicipio()

            cmbVersaoNFSe.Visible = True
            cmbVersaoNFSe.Enabled = True
            cmbVersaoNFSe.Items.Clear()

            For Each versao As ResultadoVersoesMunicipio In versoes
                ' Items read "Descricao (Id)"; for example, description V2 with Id 12 gives "V2
                ' (12)".
                cmbVersaoNFSe.Items.Add(String.Format("{0} ({1})", versao.Descricao, versao.Id))
            Next

            ' The stored value must equal a whole item text, ignoring case. If nothing matches, -1
            ' is returned and the selection is cleared. A DBNull value makes CStr throw, which the
            ' Catch turns into False.
            cmbVersaoNFSe.SelectedIndex = cmbVersaoNFSe.FindStringExact(CStr(TbNFeConfiguracoes.Fields("NR_VERSAO_SOFTWARE_NFSE").Value))
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Api Mivorio DocFiscais")
            Return False
        End Try
    End Function

    Private Async Function CadastrarFilialCertificadoAsync() As Task(Of Boolean)
        Try
            Dim senha As String
            Dim mensagem As String
            Dim inscricaoFederal As String

            ' The branch is registered and its issuing municipality queried before the certificate
            ' check, so both calls run even when no certificate is selected.
            Dim cliente As ClienteDto = Await _apiTalsaRo.CadastrarFilial()
            Await _apiTalsaRo.ConsultarFilialMunicipioEmissao()

            If _certificadoDigital Is Nothing Then
                Throw New Exception("Selecione um Certificado!")
            End If

            ' A blank or whitespace password box falls back to ObterSenhaCertificado.
            senha = If(String.IsNullOrWhiteSpace(txtSenhaCertificado.Text), ObterSenhaCertificado(), txtSenhaCertificado.Text)

            Dim certificadoServico As CertificadoServico = New CertificadoServico(_contexto, Codigo_Usuario, Codigo_Empresa, Codigo_Filial)
            mensagem = Await certificadoServico.CadastrarCentralCertificados(_certificadoDigital, senha)

            ' A message containing "já possui certificado" is suppressed, so re-registering an
            ' existing certificate passes silently.
            If Not String.IsNullOrWhiteSpace(mensagem) AndAlso Not mensagem.Contains("já possui certificado") Then
                MsgBox(mensagem, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            ' The federal registration read from the certificate is combined with the client
            ' returned by CadastrarFilial.
            inscricaoFederal = certificadoServico.ObterInscricaoFederal(_certificadoDigital)
            _apiTalsaRo.AtualizarDadosConfiguracaoNfse(cliente, inscricaoFederal)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Api Mivorio DocFiscais")
            Return False
        End Try
    End Function

End Class
