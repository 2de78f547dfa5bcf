' Part of a Windows form that lists notes in the dgv_Nota grid and drives their generation and
' transmission. Carrega_Imagens sets button icons from the main form's shared image list.
' Get_Permissao_User_OLD reads this user's permission row for the form and marks the caption
' read-only. Gerar_Nota gathers the checked rows into a filter and reloads the grid with it, then
' builds each document and, after the user confirms, transmits the eligible ones through Gera_NFe.
' It collects failures in Vetor_Falha_NFe and messages in sErro, then recolors each row by its
' status.
Imports Microsoft.VisualBasic.ApplicationServices
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.FormBase
Imports Mivorio.FormBase.MivorioFormBase
Imports System.Data
Imports ADODB
Imports System.Drawing.Text
Imports dalroLor.Functions
Imports dalroLor.Sub_Rotinas
Imports Microsoft.VisualBasic
Imports crystal = Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Utilitarios
Imports System.Text
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Design
Imports System.Net.Http
Imports Mivorio.Empresarial.Negocio
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.TalsaRo.DataHelpers
Imports Mivorio.Empresarial.TalsaRo.Entities
Imports Mivorio.Empresarial.TalsaRo.TalsaRo.Enumeradores
Imports Mivorio.Empresarial.UI
Imports System.Reflection
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil.NotaFacil
Partial Public Class frm_Outras_Notas_Dinamico
    Inherits System.Windows.Forms.Form

#Region "Menu Padrão do Formulário"
    ''' <summary>
    ''' Icons are picked by fixed position in frm_Principal.img_Menus, so reordering that list
    ''' changes every button's image; an index past the end throws, and the buttons after it keep no
    ''' image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Faturar.Image = frm_Principal.img_Menus.Images(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Abrir.Image = frm_Principal.img_Menus.Images(78)
            btn_Email.Image = frm_Principal.img_Menus.Images(153)
            btnEnviarEDoc.Image = frm_Principal.img_Menus.Images(175)
            btnConsultaLote.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' DoEvents lets the status bar text paint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            Dim Sql_Select As String
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The lookup is keyed by Me.Name, so renaming the form makes it find a different
                ' or empty permission row.
                Sql_Select = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql_Select)
                Sql_Select = String.Empty
            End With
            ' Read-only is applied only when all three flags are False; any single granted right
            ' leaves the caption unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text += " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function
#End Region

#Region "Gerar Nota Fiscal"
    Private Sub Gerar_Nota()
        Try
            ' An empty grid means nothing to generate, so the method returns before touching the
            ' failure array.
            If dgv_Nota.RowCount <= 0 Then
                Exit Sub
            End If

            Dim sErro As New System.Text.StringBuilder
            Dim sWhere_NF As String = ""
            Dim iLinha_Corrente As Integer

            ' EndEdit commits a checkbox still being edited, so X_TRANSMITIR reflects the user's
            ' last click.
            dgv_Nota.EndEdit()
            Dim dao = New OleDb.OleDbCommandBuilder(Dt_Adapter)
            Dim Tbl_Aux As DataTable = Ds_Nota.Tables(0).GetChanges
            For Linha_Corrente As Integer = 0 To dgv_Nota.RowCount - 1
                ' Rows with a null X_TRANSMITIR are skipped; a row qualifies when it is checked
                ' and its CD_STATUS_NFE_RETORNO is not 100. For example, qualifying rows with
                ' CD_LANCAMENTO 15 and 22 give "(CD_NOTA = 15 OR CD_NOTA = 22)".
                If Not IsDBNull(dgv_Nota.Rows(Linha_Corrente).Cells("X_TRANSMITIR").Value) Then
                    If dgv_Nota.Rows(Linha_Corrente).Cells("X_TRANSMITIR").Value = 1 And
                    dgv_Nota.Rows(Linha_Corrente).Cells("CD_STATUS_NFE_RETORNO").Value <> 100 Then
                        If Trim(sWhere_NF) = "" Then
                            sWhere_NF = "CD_NOTA = " & dgv_Nota.Rows(Linha_Corrente).Cells("CD_LANCAMENTO").Value
                        Else
                            sWhere_NF += " OR CD_NOTA = " & dgv_Nota.Rows(Linha_Corrente).Cells("CD_LANCAMENTO").Value
                        End If
                    End If
                End If
            Next Linha_Corrente
            If Trim(sWhere_NF) <> "" Then
                sWhere_NF = "(" & sWhere_NF & ")"
            Else
                ' With no qualifying row the grid is left as it was and nothing is generated or
                ' sent.
                Exit Sub
            End If
            ' From here the grid holds only the filtered notes, so every row index below refers to
            ' that set.
            Carrega_Grid_Notas(sWhere_NF)

            ' One failure slot per filtered row, indexed by grid position; Gera_NFe gets that
            ' position and the loop at 136 reads the slots back by the same index.
            ReDim Vetor_Falha_NFe(dgv_Nota.RowCount - 1)
            For iLinha_Corrente = 0 To dgv_Nota.RowCount - 1
                dgv_Nota.Rows(iLinha_Corrente).Selected = True
                ' Each note is built by its CD_LANCAMENTO first; the grid is then reloaded with
                ' the same filter so transmission reads the refreshed values.
                Call Documento_NotaFiscal(False, False, dgv_Nota.Rows(iLinha_Corrente).Cells("CD_LANCAMENTO").Value)
                dgv_Nota.Rows(iLinha_Corrente).Selected = False
            Next iLinha_Corrente

            Carrega_Grid_Notas(sWhere_NF)
            ' Answering No skips transmission and recoloring, but the success message at 180 still
            ' appears while rows exist.
            If MsgBox("Confirma Transmitir NF-e Agora?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                For iLinha_Corrente = 0 To dgv_Nota.RowCount - 1
                    dgv_Nota.Rows(iLinha_Corrente).Selected = True
                    ' These labels carry the current note's code and series and are overwritten
                    ' for every row before Gera_NFe runs.
                    lbl_Codigo_Lancamento_NF.Text = dgv_Nota.Rows(iLinha_Corrente).Cells("CD_LANCAMENTO").Value
                    lbl_Serie_NF.Text = dgv_Nota.Rows(iLinha_Corrente).Cells("CD_SERIE_NF").Value

                    ' Only rows with a numeric NR_DOCUMENTO and species NFE, NF/NFE or NFSE are
                    ' sent; the rest keep an empty failure slot.
                    If IsNumeric(dgv_Nota.Rows(iLinha_Corrente).Cells("NR_DOCUMENTO").Value) AndAlso
                        (dgv_Nota.Rows(iLinha_Corrente).Cells("DS_ESPECIE_NF").Value = "NFE" Or
                        dgv_Nota.Rows(iLinha_Corrente).Cells("DS_ESPECIE_NF").Value = "NF/NFE" Or
                        dgv_Nota.Rows(iLinha_Corrente).Cells("DS_ESPECIE_NF").Value = "NFSE") Then
                        Gera_NFe(dgv_Nota.Rows(iLinha_Corrente).Cells("NR_DOCUMENTO").Value, dgv_Nota.Rows(iLinha_Corrente).Cells("CD_LANCAMENTO").Value, iLinha_Corrente, False, sErro)
                    End If

                    dgv_Nota.Rows(iLinha_Corrente).Selected = False
                Next

                ' A third reload shows the statuses returned by transmission. The failure slots
                ' are matched to rows by position, so this reload must return the rows in the same
                ' order.
                Carrega_Grid_Notas(sWhere_NF)

                'Atualiza as Cores das Linhas.

                If Vetor_Falha_NFe.Length > 0 AndAlso dgv_Nota.RowCount > 0 Then
                    For linha_Corrente As Integer = 0 To Vetor_Falha_NFe.Length - 1
                        ' Any filled slot makes the failure button column visible. Only NFE and
                        ' NFSE rows get button text; an NF/NFE row still receives the error text.
                        If (Vetor_Falha_NFe(linha_Corrente) <> Nothing) Then
                            dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = True
                            If (dgv_Nota.Rows(linha_Corrente).Cells("DS_ESPECIE_NF").Value = "NFE") Then
                                dgv_Nota.Rows(linha_Corrente).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "Falha NF-e"
                            ElseIf dgv_Nota.Rows(linha_Corrente).Cells("DS_ESPECIE_NF").Value = "NFSE" Then
                                dgv_Nota.Rows(linha_Corrente).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "Falha NFS-e"
                            End If
                            dgv_Nota.Rows(linha_Corrente).Cells("DS_ERRO_VALIDACAO").Value = Vetor_Falha_NFe(linha_Corrente)
                        Else
                            dgv_Nota.Rows(linha_Corrente).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "-"
                        End If
                    Next linha_Corrente
                End If

                ' An NFE row turns green only with a key and status 100, and an NFSE row only when
                ' CD_STATUS_NFSE is "4". Any other species is always green. Green rows are
                ' rechecked in X_TRANSMITIR.
                For iLinha_Corrente = 0 To dgv_Nota.RowCount - 1
                    If dgv_Nota.Rows(iLinha_Corrente).Cells("DS_ESPECIE_NF").Value = "NFE" Then
                        If Not IsDBNull(dgv_Nota.Rows(iLinha_Corrente).Cells("NR_CHAVE_NFE").Value) Then
                            If dgv_Nota.Rows(iLinha_Corrente).Cells("CD_STATUS_NFE_RETORNO").Value = 100 Then
                                dgv_Nota.Rows(iLinha_Corrente).DefaultCellStyle.BackColor = Color.PaleGreen
                                dgv_Nota.Rows(iLinha_Corrente).Cells("X_TRANSMITIR").Value = True
                            Else
                                dgv_Nota.Rows(iLinha_Corrente).DefaultCellStyle.BackColor = Color.LightCoral
                            End If
                        Else
                            dgv_Nota.Rows(iLinha_Corrente).DefaultCellStyle.BackColor = Color.LightCoral
                        End If
                    ElseIf dgv_Nota.Rows(iLinha_Corrente).Cells("DS_ESPECIE_NF").Value = "NFSE" Then
                        If dgv_Nota.Rows(iLinha_Corrente).Cells("CD_STATUS_NFSE").Value = "4" Then
                            dgv_Nota.Rows(iLinha_Corrente).DefaultCellStyle.BackColor = Color.PaleGreen
                            dgv_Nota.Rows(iLinha_Corrente).Cells("X_TRANSMITIR").Value = True
                        Else
                            dgv_Nota.Rows(iLinha_Corrente).DefaultCellStyle.BackColor = Color.LightCoral
                        End If
                    Else
                        dgv_Nota.Rows(iLinha_Corrente).DefaultCellStyle.BackColor = Color.PaleGreen
                        dgv_Nota.Rows(iLinha_Corrente).Cells("X_TRANSMITIR").Value = True
                    End If
                Next iLinha_Corrente
            End If

            Application.DoEvents()

            If dgv_Nota.RowCount > 0 Then
                MsgBox("Notas Fiscais Geradas com Sucesso!" & vbNewLine & "Selecione um Nota e Clique no Botão Imprimir para Gerar a Danfe.", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
            ' Collected errors take priority. The integration success message appears only when
            ' there are no errors and integrarAutomaticamente is True; a Nothing dadosIntegracao
            ' makes the condition false.
            If sErro.ToString().Trim.Length > 0 Then
                MsgBox(sErro.ToString(), vbInformation + vbOKOnly, "Atenção")
            ElseIf dadosIntegracao?.integrarAutomaticamente Then
                MsgBox("Documentos enviados com sucesso!", vbInformation + vbOKOnly, "Sucesso")
            End If
        Catch ex As Exception
            Try
                ' The rollback has its own Try so a failure there cannot hide the original error
                ' reported next.
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
