' Validates client form fields through the main form's error provider, asks for confirmation
' before saving a client already integrated with Mercos, and creates a producer registration for
' the client. GerarUnidadeProdutiva first checks whether a registration already exists, then reads
' a system configuration flag, and only then builds and runs an INSERT from the form's fields.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Utilitarios.Extensions

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Flags the control when its text is empty or only whitespace.
    ''' </summary>
    Private Sub ValidarCampoTexto(ByVal campo As Control, ByVal mensagem As String)
        ValidarCampoRegra(String.IsNullOrWhiteSpace(campo.Text), campo, mensagem)
    End Sub

    ''' <summary>
    ''' Flags the control when its text converts to zero through the ToInt extension.
    ''' </summary>
    Private Sub ValidarCampoNumerico(ByVal campo As Control, ByVal mensagem As String)
        ValidarCampoRegra(campo.Text.ToInt() = 0, campo, mensagem)
    End Sub

    ''' <summary>
    ''' Every call either sets the message or passes an empty message, so the same control can be
    ''' re-validated and its previous error replaced.
    ''' </summary>
    Private Sub ValidarCampoRegra(ByVal isExibirErro As Boolean, ByVal campo As Control, ByVal mensagem As String)
        Provider_Erro(frm_Principal.ErrorProvider, campo, If(isExibirErro, mensagem, ""), ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' Returns True unless the client has a non-deleted integration record and the form would
    ''' inactivate it or leave it without a seller. In that case it returns the user's Yes/No
    ''' answer. A non-numeric code skips the lookup and returns True.
    ''' </summary>
    Private Function ValidarIntegracaoMercos() As Object
        Dim entidadeIntegrada As Mivorio.Empresarial.BD.Tabelas.MercosMobile.EntidadeIntegracaoApi
        Dim msg As String

        If IsNumeric(txt_Codigo.Text) Then
            ' The lookup is keyed by client code, company and branch.
            entidadeIntegrada = _buscaEntidadeServico.BuscarEntidadeIntegracaoApi(CInt(txt_Codigo.Text), CInt(Codigo_Empresa), CInt(Codigo_Filial))
            If Not entidadeIntegrada Is Nothing AndAlso Not entidadeIntegrada.Excluido Then
                ' Selected index 0 or an empty seller field triggers the warning.
                If cmb_Ativo.SelectedIndex = 0 OrElse String.IsNullOrEmpty(txt_Vendedor.Text) Then
                    msg = "ATENÇÃO!" & vbCrLf &
                          vbCrLf &
                          "Cliente já integrado com a Mercos, caso seja inativado e/ou não possua vendedor o mesmo será excluído na Mercos." & vbCrLf &
                          "Não sendo assim possível reativar o cadastro do Cliente na Mercos." & vbCrLf & vbCrLf &
                          "Deseja salvar mesmo assim?"
                    Return MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes
                End If
            End If
            Return True
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Counts the registration rows for the client code shown in lbl_Cod.
    ''' </summary>
    Private Function VerificarUnidadePordutivaCadastrada() As Boolean
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(String.Format("SELECT COUNT(*) FROM TBL_CLIENTES_INSCRICOES_PRODUTOR WHERE CD_ENTIDADE = {0}", CInt(lbl_Cod.Text))) > 0
    End Function

    Private Sub GerarUnidadeProdutiva()
        Dim sql As New Text.StringBuilder()

        ' An existing registration stops here, so this method never adds a second row for a
        ' client.
        If VerificarUnidadePordutivaCadastrada() Then
            Return
        End If

        ' Nothing is generated unless the default configuration marks the productive unit as
        ' mandatory.
        If Not RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)("SELECT X_UNIDADE_PRODUTIVA_OBRIGATORIA FROM TBL_CONFIGURACOES_PADRAO_SISTEMA") Then
            Return
        End If

        ' The item number is fixed at 1 and the description is the client's name. Text values have
        ' single quotes doubled; the city and number fields go through CInt.
        sql.AppendLine("INSERT INTO TBL_CLIENTES_INSCRICOES_PRODUTOR(       CD_ENTIDADE,CD_ITEM,         DS_DESCRICAO,                                                           DS_INSCRICAOPRODUTOR,        CD_CIDADE,          DS_ENDERECO,          DS_BAIRRO,        NR_NUMERO,      CD_USUARIO,    CD_USUARIOAT,DT_ATUALIZACAO,DT_CADASTRO,          DS_CEP)")
        sql.AppendLine(String.Format("                                     VALUES({0},      1,'{1}','{2}',{3},'{4}','{5}',{6},{7},{8},     GETDATE()  ,GETDATE(),'{9}')",
                                  CInt(lbl_Cod.Text),
                                  txt_Entidade.Text.Replace("'", "''"),
                                  If(txt_IEProdutor_Rural.Text <> "", txt_IEProdutor_Rural.Text, txt_IE.Text).Replace("'", "''"),
                                  CInt(txt_Cidade.Text),
                                  txt_Endereco.Text.Replace("'", "''"),
                                  txt_Bairro.Text.Replace("'", "''"),
                                  CInt(txt_Numero.Text),
                                  Codigo_Usuario,
                                  Codigo_Usuario,
                                  txt_CEP.Text.Replace("'", "''")))

        RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(sql.ToString)
    End Sub
End Class
