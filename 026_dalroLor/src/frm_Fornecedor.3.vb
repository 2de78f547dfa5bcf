' Supplier form code that loads toolbar icons from the main form's shared image list, copies a
' looked-up address into the address fields, sets which controls and buttons are usable according
' to the user's permission record, and prints reports for the current record. Controla_Botoes
' takes a command code: 1 resets defaults and empties the change-tracking arrays, 3 unlocks an
' existing record for changes, and 4 locks the fields and logs changes by comparing screen
' snapshots. The three report methods share one sequence: make sure lbl_Cod holds a numeric code,
' saving through Gravar if needed, then set the shared Ds_Formula_Relatorio filter, open the print
' configuration form and open the report layout. Each method sends exceptions to Trata_Erros with
' its own name appended.
Imports ADODB
Imports Microsoft.Office.Interop
Imports dalroLor.Procedures
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios
Imports WS_Pessoa_Fisica_Jur
Imports System.Data.SqlClient
Imports InterfaceWebServices
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports Mivorio.Empresarial.Negocios
Imports System.Reflection
Imports Mivorio.Empresarial
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Banco
Imports System.Linq.Expressions
Imports SummaryDataGrid
Imports dalroLor.Principal
Imports Mivorio.Empresarial.Utilitarios.Utilidades
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Class frm_Fornecedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The numbers are positions in frm_Principal.img_Menus, so the image list must hold at least
    ''' 100 images. A missing index throws, the buttons after it keep no image, and the error goes
    ''' to the Catch below.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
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
            btn_Contas_Contabeis.Image = frm_Principal.img_Menus.Images(13)
            btn_Historico.Image = frm_Principal.img_Menus.Images(15)
            btn_Gerar_Contas_Fornecedores.Image = frm_Principal.img_Menus.Images(11)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_SRF.Image = frm_Principal.img_Menus.Images(82)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Adiantamentos.Image = frm_Principal.img_Menus.Images(99)
        Catch ex As System.Exception
            ' Appends the current method's name to the message so the error report shows which
            ' routine failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This setter is outside any Try, so a Nothing value throws to the caller. Only CEP, street,
    ''' district and complement are copied; the other address fields keep their values.
    ''' </summary>
    Public WriteOnly Property Endereco As Mivorio.ViaCep.Endereco
        Set(value As Mivorio.ViaCep.Endereco)
            txt_CEP.Text = value.CEP
            txt_Endereco.Text = value.Logradouro
            txt_Bairro.Text = value.Bairro
            txt_Complemento.Text = value.Complemento
        End Set
    End Property

    ''' <summary>
    ''' Only 1, 3 and 4 are handled; any other value just cycles the status text. The permission
    ''' check below runs first and overrides the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status bar repaint before the slower control changes run.
            Application.DoEvents()
            ' When the user has none of the include, delete or alter rights, every field is
            ' disabled and the editing buttons are turned off, whatever Comando asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                            btn_SRF.Enabled = False
                        End If
                        Configura_Campos(Me)
                        ' Resizing both arrays to one element means the next command 4 finds
                        ' Vetor_Dados_Anterior.Length = 1. It then skips the change log and only
                        ' stores a baseline snapshot.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        X_ESTRANGEIRA = False
                        ' Starts the numeric field at zero rather than blank.
                        txt_NrMelhor_Dia.Text = 0
                        frm_Principal.ErrorProvider.Clear()
                        cmb_Ativo.SelectedIndex = 1
                        Ds_UF = ""
                        cmb_Enviar_Danfe_PDF.SelectedIndex = 1
                        cmb_Enviar_Boleto_PDF.SelectedIndex = 1
                        txt_IEProdutor_Rural.Enabled = False
                        lab_IEProdutor_Rural.Enabled = False
                        txt_IEProdutor_Rural.BackColor = SystemColors.ButtonFace
                        txt_ContaCtb_Depesas.BackColor = SystemColors.ButtonFace
                        ' Without this authorization the active/inactive combo stays locked, even
                        ' while the other fields are editable.
                        If Not Variaveis.xAutorizarAtivarInativarClienteFornecedor Then
                            cmb_Ativo.Enabled = False
                        End If
                        Call FormatarCampos(False)
                        Call BuscarPermissaoEditarCliente()
                    Case 3
                        ' Without the alter right, command 3 changes nothing, and the form stays
                        ' as the previous command left it.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            Call FormatarCampos(True)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            ' Strips mask punctuation, so "123.456.789-01" becomes 11 digits and
                            ' enables the person group below. A 14-digit value disables that
                            ' group.
                            Dim CNPJ As String = Replace(Replace(Replace(txt_NrCNPJ.Text, ".", ""), "/", ""), "-", "")
                            ' Index 0 keeps the producer registration field disabled and grey. Any
                            ' other index opens it for input.
                            If cmb_Produtor.SelectedIndex = 0 Then
                                txt_IEProdutor_Rural.Enabled = False
                                lab_IEProdutor_Rural.Enabled = False
                                txt_IEProdutor_Rural.BackColor = SystemColors.ButtonFace
                            Else
                                txt_IEProdutor_Rural.Enabled = True
                                lab_IEProdutor_Rural.Enabled = True
                                txt_IEProdutor_Rural.BackColor = SystemColors.Window
                            End If
                            ' The account configuration group is usable only when the combo is not
                            ' at index 0.
                            If cmb_Fornecedor_Despesas.SelectedIndex = 0 Then
                                gcConfigucaoContaContabil.Enabled = False
                            Else

                                gcConfigucaoContaContabil.Enabled = True
                            End If
                            If Not Variaveis.xAutorizarAtivarInativarClienteFornecedor Then
                                cmb_Ativo.Enabled = False
                            End If
                            If Len(CNPJ) = 11 Then
                                gb_PessoaFisica.Enabled = True
                            Else
                                gb_PessoaFisica.Enabled = False
                            End If
                            Call BuscarPermissaoEditarCliente()
                            ' Called last, after the permission-based enabling above, so its
                            ' decision is the one that sticks for the CEP lookup button.
                            ValidarBotaoBuscarCep()

                        End If
                    Case 4
                        ' All fields are disabled. The comments box is re-enabled as read-only so
                        ' its text can still be scrolled and selected without being changed.
                        Call Habilita_Campo(2, Me)
                        txt_Comentarios.Enabled = True
                        txt_Comentarios.ReadOnly = True
                        Call FormatarCampos(True)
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
                        ' Captures the current screen values so they can be compared with the
                        ' previous snapshot.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' The change log is written against TBL_ENTIDADES under the code in
                        ' lbl_Cod only when a real earlier snapshot exists. For example, after a
                        ' command 1 the one-element array skips logging, and the next command 4
                        ' compares two full snapshots.
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        ' The current snapshot becomes the baseline for the next command 4.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An unsaved record, one whose code is not numeric, is saved first, and the report is
    ''' abandoned if saving still leaves no numeric code. For a saved record the user is asked to
    ''' save only when they hold the alter right and the Edit button is off, which means the fields
    ''' are open for changes.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' The print configuration form is opened before the shared filter is set.
            ' Centra_Relatorio reads Ds_Formula_Relatorio, so it must be assigned before that
            ' call.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The code is known to be numeric here, so it is concatenated unquoted. Code 125 gives
            ' "{SEL_FORNECEDORES.CD_ENTIDADE} = 125", which limits the report to this supplier.
            Ds_Formula_Relatorio = "{SEL_FORNECEDORES.CD_ENTIDADE} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Fornecedor.lay",
                                  "RELAÇÃO DE FORNECEDORES CADASTRADOS.",
                                  "Relatório de Fornecedores Cadastrados",
                                  Nothing, "", 0)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same save-then-print sequence as Relatorio, but it filters on SEL_ENTIDADES and prints the
    ''' individual-person registration layout.
    ''' </summary>
    Private Sub Relatorio_PF()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The filter names the SEL_ENTIDADES source, not SEL_FORNECEDORES, to match this
            ' layout's data.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES.CD_ENTIDADE} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Ficha_Cadastral_Fornecedor_PF.lay",
                                  "FICHA CADASTRAL.",
                                  "Ficha Cadastral",
                                  Nothing, "", 0)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Identical to Relatorio_PF except for the layout file, which is the company registration
    ''' sheet.
    ''' </summary>
    Private Sub Relatorio_PJ()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Uses the same SEL_ENTIDADES filter on the entity code as the individual-person
            ' sheet.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES.CD_ENTIDADE} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Ficha_Cadastral_Fornecedor_PJ.lay",
                                  "FICHA CADASTRAL.",
                                  "Ficha Cadastral",
                                  Nothing, "", 0)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
