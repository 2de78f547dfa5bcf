' Supports the price-table item form by loading the user's permissions for this form into the
' shared recordset TbPermissoes, assigning toolbar icons, and switching buttons and field
' editability by mode. It also reads the branch's decimal places for unit prices. Controla_Botoes
' reads TbPermissoes fields directly, so the permissions recordset must already be open when it
' runs. In view mode the screen values are captured and compared with the previous capture to
' record change history.
#Region "Imports"
Imports ADODB

Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms
Imports System.Reflection

Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.Biblioteca
Imports Mivorio.Empresarial.UI.Formularios.Estoque.TabelasDePrecos
#End Region

Partial Public Class frm_Tabela_Precos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens TbPermissoes on the permissions view, filtered by this form's name and the current
    ''' user code, and leaves it open so Controla_Botoes can read the same row.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' *************************
            ' Verificação de Permissões
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the blocking query runs.
            System.Windows.Forms.Application.DoEvents()
            Dim Select_Text As String = ""
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Select_Text = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Select_Text)
            Select_Text = String.Empty
            ' Only the current (first) row is read, and the title gets the read-only suffix only
            ' when include, delete and alter are all denied.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text + " - SOMENTE LEITURA"
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Icons are picked by fixed position in the main form's image list, so these indexes
            ' must follow that list's order. An out-of-range index jumps to the Catch, which
            ' leaves the remaining buttons without images.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)               ' *** Novo ***
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)               ' *** Editar ***
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)               ' *** Excluir ***
            btn_Exclusao_Multipla.Image = frm_Principal.img_Menus.Images.Item(22)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)               ' *** Impressora ***
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)               ' *** Salvar ***
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)               ' *** Cancelar ***
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)               ' *** Ajuda ***
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)               ' *** Informação ***
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Atualizar_VlUnitario.Image = frm_Principal.img_Menus.Images.Item(95)                          ' Atualizar VL por NCM
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)                          ' Historico de Alteração
            btn_Importar_Produto.Image = frm_Principal.img_Menus.Images.Item(78)                          ' *** Importar Produto ***
            btn_ImportarItens.Image = frm_Principal.img_Menus.Images.Item(60)               ' *** Excel ***
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 means new, 3 edit and 4 view. Other values only update the status text, because
    ''' the Select has no case for them.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            ' A user with no include, delete or alter right gets a locked form whatever Comando is
            ' passed, so new or edit mode can never be entered.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' 1 = Novo / 2 = Pesquisar / 3 = Editar / 4 = Ver / 5 = Excluir 
                Select Case Comando
                    Case 1                                                                        ' Só pode clicar neste botão se tiver permissão de inclusão.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then                     ' 1 - Novo
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Call Configura_Campos(Me)
                        ' A new item starts with the ST margin and the IPI rate reset to "0".
                        Nr_Margem_ST = "0"
                        Pr_IPI = "0"
                        ' The snapshots are reset to one-element arrays, so the Length > 1 test in
                        ' view mode skips the history write right after a new item.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Produto.Enabled = True Then txt_Produto.Focus()
                        ' The next item number is scoped to the price table whose code is shown on
                        ' frm_Tabela_Precos. That label text goes straight into the filter, so it
                        ' must hold the numeric code.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_TABELA_PRECOS_ITENS", "CD_TABELA_PRECO = " + frm_Tabela_Precos.lbl_Cod.Text)
                        Call Valida_Custo()
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                        ' Pending discounts are prefilled only when non-blank. They are cleared
                        ' below, so they apply to this one new item only.
                        If Trim(Desconto_Adicional) <> "" Then
                            txt_Desconto_Adicional.Text = Desconto_Adicional
                        End If
                        If Trim(Desconto_Promocional) <> "" Then
                            txt_Desconto_Promocional.Text = Desconto_Promocional
                        End If
                        ed_VlCusto.Enabled = True
                        Desconto_Adicional = ""
                        Desconto_Promocional = ""
                    ' Without the alter right, edit mode changes nothing and the form stays as it
                    ' was. The delete button then follows the separate delete right.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then                     ' 3 - Editar 
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            ed_VlCusto.Enabled = True
                        End If
                    ' In view mode, fields are locked and Save, Delete and Cancel are off. New and
                    ' Edit follow the include and alter rights.
                    Case 4
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then                     ' 1 - Novo
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then                   ' 3 - Editar 
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' *************************************************************
                        ' Permite registrar alterações de lançamentos para rastreamento
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Suppose view is entered for a record loaded earlier: Anterior holds that
                        ' earlier multi-field snapshot, so the differences are written under
                        ' lbl_ID. After a new item, Anterior has length 1, so nothing is written.
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_TABELA_PRECOS_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            ' "Pronto." is set only when no exception occurred. Otherwise the status keeps its
            ' "Aguarde..." text.
            st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the unit-price decimal places for the current company and branch, and applies them to
    ''' the grid's VL_UNITARIO column and to the form's fields.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            System.Windows.Forms.Application.DoEvents()

            'Abre tabela com o número de casas decimais para o Valor Unitario
            Dim TbEmpresasFiliais As Recordset = New Recordset()
            Dim Select_Text As String
            With TbEmpresasFiliais
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Select_Text = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbEmpresasFiliais, Select_Text)
            Select_Text = String.Empty

            ' With no row, the default of 2 is used. A row whose value is not numeric, such as a
            ' null, leaves Numero_Casas_Decimais_Vl_Unitario at whatever it held before.
            If TbEmpresasFiliais.RecordCount > 0 Then
                If IsNumeric(TbEmpresasFiliais.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) = True Then
                    Numero_Casas_Decimais_Vl_Unitario = TbEmpresasFiliais.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                End If
            Else
                Numero_Casas_Decimais_Vl_Unitario = 2
            End If
            ' The standard "n" format takes the count as precision. For example, 4 gives "n4",
            ' which shows 1234.5 as 1,234.5000 with culture-dependent separators. A count of 0
            ' leaves the column's existing format untouched.
            If Numero_Casas_Decimais_Vl_Unitario > 0 Then dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
            ' The recordset is local, so it is closed here once the single value has been read.
            TbEmpresasFiliais.Close()
            TbEmpresasFiliais = Nothing
            ' Field formatting runs after the decimal count is known, so it can use the updated
            ' value.
            Call Formata_Campos()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
