' Helper members of this form: a check of the current user's permissions for the form, a lookup
' that turns the calling form into an origin code, toolbar icon loading from the main form's image
' list, and small helpers for status text, message boxes and error reporting. The origin lookup
' reads controls and the shared variable Variaveis.frm_Chamou, so the calling form must already be
' set up. Any exception raised in these members is passed to Trata_Erros.
Imports ADODB

Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            ' --------------------------------------------------------
            ' Verifica o acesso do usuário a este formulário - PERMISSÕES
            ' --------------------------------------------------------
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim SQL As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " _
                & "WHERE (DS_NOMEFORM = '" & Me.Name & "') " _
                & "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            ' The recordset is filtered by this form's name and the logged-in user's code, so each
            ' user gets the permission row for this screen.
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty

            ' Only the current (first) row is read. If include, delete and alter are all False,
            ' the caption gets a read-only suffix; no button is disabled here.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text += " - " & "SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Chooses a code from the form named in Variaveis.frm_Chamou. Most callers supply their own
    ''' txt_Origem text; some get fixed codes. If no case matches, an empty string is returned.
    ''' </summary>
    Private Function getCodigoOrigemLancamento() As String
        Dim strCodOrigemLancamento = ""

        Select Case Variaveis.frm_Chamou
            Case "frm_Notas_Faturamento"
                strCodOrigemLancamento = frm_Notas_Faturamento.txt_Origem.Text

            Case "frm_Outras_Notas"
                strCodOrigemLancamento = frm_Outras_Notas.txt_Origem.Text

            Case "frm_Notas_Faturamento_NFSe"
                strCodOrigemLancamento = frm_Notas_Faturamento_NFSe.txt_Origem.Text

            Case "frm_Financeiro_Lancamentos_Diarios"
                strCodOrigemLancamento = frm_Financeiro_Lancamentos_Diarios.txt_Origem.Text

            Case "frm_Financeiro_Conta_Corrente_Transferencias"
                strCodOrigemLancamento = frm_Financeiro_Conta_Corrente_Transferencias.txt_Origem.Text

            ' Both entry-note names read the origin from the same parent form,
            ' frm_NotaFiscal_Entrada.
            Case "frm_NotaFiscal_Entrada", "frm_NotaFiscal_Entrada_Itens"
                strCodOrigemLancamento = frm_NotaFiscal_Entrada.txt_Origem.Text

            Case "frm_Financeiro_Titulos_APagar"
                strCodOrigemLancamento = frm_Financeiro_Titulos_APagar.txt_Origem.Text

            Case "frm_Financeiro_Titulos_AReceber"
                strCodOrigemLancamento = frm_Financeiro_Titulos_AReceber.txt_Origem.Text

            Case "frm_Financeiro_Baixa_Titulos_Baixa"

                ' The first two characters of the origin label decide the code. Prefixes other
                ' than CR or CP leave the result empty.
                Select Case Mid(frm_Financeiro_Baixa_Titulos_Baixa.lab_Origem.Text, 1, 2)

                    Case "CR"
                        ' Looks up the billing note for the typed lancamento; Val turns
                        ' non-numeric text into 0, and 0L is the default when no row is found.
                        ' Example: lancamento 123 linked to note 45 gives 45 > 0, so "9"; no
                        ' linked note gives 0, so "6".
                        strCodOrigemLancamento = IIf(Funcoes.retornarValorConsulta(Of Long)($"Select CD_NOTA_FATURAMENTO FROM TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_LANCAMENTO = {CLng(Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_Lancamento.Text))}", 0L, False) > 0, "9", "6")

                    Case "CP"
                        strCodOrigemLancamento = "5"

                End Select

            Case "frm_Requisicao", "frm_Requisicao_Simplificada"
                strCodOrigemLancamento = "51"

            Case "frm_Contabil_Lancamentos_CTB"
                strCodOrigemLancamento = "99"

        End Select

        Return strCodOrigemLancamento
    End Function

    Private Sub Carrega_Imagens()

        Try

            ' ----------------------------------------------------------
            ' Inicializa o ImageList com as imagens utilizadas na Bara de Menus
            ' ----------------------------------------------------------
            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Toolbar images are taken by fixed position in the shared list, 0 to 9 in button
            ' order. The action buttons below use indexes up to 173, so the list must hold at
            ' least 174 images.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            'Carrega imagens para botões de AÇÃO
            btn_Pesquisa_Lancamentos.Image = frm_Principal.img_Menus.Images(173)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Copiar_Demais_Parcelas.Image = frm_Principal.img_Menus.Images(167)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)
        Catch ex As Exception
            Me.TratarException(ex, Reflection.MethodBase.GetCurrentMethod.Name)
        End Try

    End Sub


    ''' <summary>
    ''' Writes to the main form's status bar, unlike the permission check, which writes to this
    ''' form's st_Status.
    ''' </summary>
    Private Sub MensagemStatus(mensagem As String)
        frm_Principal.st_Status.Text = mensagem
        Application.DoEvents()
    End Sub

    Private Sub MensagemInformativa(mensagem As String)
        MsgBox(mensagem, MsgBoxStyle.Exclamation, My.Application.Info.Title)
    End Sub

    Private Sub TratarException(exception As Exception, nomeMetodo As String)
        ' Uses the same message layout as the permission check's handler: the error text, a line
        ' break, then the method name.
        Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", exception.Message, vbCrLf, nomeMetodo), Me.Name, Nothing)
    End Sub

End Class
