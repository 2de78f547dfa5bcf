' This partial form class controls access, toolbar images, button state and printing for the
' entry-invoice installments screen. Get_Permissao_User_OLD fills the form-level TbPermissoes
' recordset with this user's row for this form. Controla_Botoes then reads X_INCLUIR, X_ALTERAR
' and X_EXCLUIR from it, so the recordset must already hold a row before that method runs. On
' save, Controla_Botoes also compares the Vetor_Dados_Anterior and Vetor_Dados_Atual screen
' snapshots. Relatorio makes sure ed_Entrada holds a saved number before printing, and every
' method here sends exceptions to Trata_Erros with its own name.
Imports System.Data.SqlClient
Imports nMivorio.Global.CrystalReports
Imports nMivorio.Global.DataGridView
Imports nMivorio.Global.Repositorio
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoTalroLix

Partial Public Class frm_NotaFiscal_Entrada_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens TbPermissoes with a client-side cursor, filtered by this form's Name and
    ''' Codigo_Usuario, and adds " - SOMENTE LEITURA" to the caption when all three flags are False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Dim SQL As String
            SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = vbNullString
            ' Reads the current row only. If the query returns no row, reading Value raises an ADO
            ' error, which the Catch handles.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try
            ' Every index points into the shared frm_Principal.img_Menus list, so it must hold at
            ' least 136 images (index 135). A shorter list throws at the first missing index, and
            ' the buttons after it keep no image.
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            btn_GerarParcelas.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images.Item(135)

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 prepares a new record, 3 starts an edit and 4 finishes a save. Any other value
    ''' only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' With all three flags False, Comando is ignored: fields are locked through
            ' Habilita_Campo(2) and the edit buttons are disabled.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'NOVO REGISTRO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element means the first save of a new
                        ' record fails the Length > 1 test in Case 4, so no change history is
                        ' written for it.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' The currency value field follows the parent form. For example, txt_Moeda
                        ' "2" enables it and an empty txt_Moeda disables it.
                        If IsNumeric(frm_NotaFiscal_Entrada.txt_Moeda.Text) Then
                            txt_VlParcela_Moeda.Enabled = True
                            lab_VlParcela_Moeda.Enabled = True
                        Else
                            txt_VlParcela_Moeda.Enabled = False
                            lab_VlParcela_Moeda.Enabled = False
                        End If
                        ed_NrParcela.Text = ""
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        ' A preset codigoCarteira fills the carteira code and description for the
                        ' new installment.
                        If IsNumeric(codigoCarteira) Then
                            txtCarteira.Text = codigoCarteira
                            lblCarteira.Text = descricaoCarteira
                        End If

                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'EDITAR REGISTRO
                        ' Without X_ALTERAR this case does nothing, and the buttons keep their
                        ' previous state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            If IsNumeric(frm_NotaFiscal_Entrada.txt_Moeda.Text) Then
                                txt_VlParcela_Moeda.Enabled = True
                                lab_VlParcela_Moeda.Enabled = True
                            Else
                                txt_VlParcela_Moeda.Enabled = False
                                lab_VlParcela_Moeda.Enabled = False
                            End If
                        End If
                    Case 4 'SALVAR REGISTRO
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Takes the current screen values. The history is written only when the
                        ' earlier snapshot has more than one element, meaning it came from a
                        ' previous save rather than the reset in Case 1. The current values then
                        ' become the baseline for the next comparison.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()
        Try
            ' When ed_Entrada is not numeric, Gravar(0) runs first. If ed_Entrada is still not
            ' numeric after that, nothing is printed.
            If Not IsNumeric(ed_Entrada.Text) Then
                Call Gravar(0)
                If Not IsNumeric(ed_Entrada.Text) Then
                    Exit Sub
                End If
            Else
                ' Editar is disabled while an edit is in progress, so a user with change rights is
                ' asked to save first. 36 is vbYesNo plus vbQuestion, and 6 is vbYes.
                If TbPermissoes.Fields("X_ALTERAR").Value = True And Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = 6 Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The selection formula is stored in shared state before Centra_Relatorio runs. For
            ' example, ed_Entrada "125" gives "{SEL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA} = 125".
            Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA} = " & ed_Entrada.Text
            Call Centra_Relatorio("rel_NotaFiscal_Entrada.lay", "DADOS DA NOTA FISCAL DE ENTRADA.", "Relatório de Nota Fiscal de Entrada", Nothing, "", 0)
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
