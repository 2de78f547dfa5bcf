' Maintains city records in TBL_ENDERECO_CIDADES on a Windows Forms screen, using ADO recordsets
' to read, add, update and delete rows, with printing and change history as well. Toolbar buttons
' send their configured shortcut keys, and the form's KeyDown handler routes those keys to Novo,
' Gravar, Localizar, Relatorio, Alterar, Excluir or Cancelar. Controla_Botoes sets buttons and
' fields for new (1), edit (3) or view (4) mode from the permission flags in TbPermissoes, so Load
' has to fill those flags first. TbCidades is shared: Localizar opens it on the current row and
' Gravar writes through it.
Imports System.ComponentModel
Imports System.IO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Utilitarios
Imports System.Data.OleDb

Public Class frm_Cidades

   ''' <summary>
   ''' TbCidades holds the record shown on screen. Localizar opens it over the view
   ''' SEL_ENDERECO_CIDADES, Gravar either reuses it or reopens it empty for an insert, and Novo(2)
   ''' and FormClosed close it. Its connection and client-side cursor are set once, in Load.
   ''' </summary>
   Dim TbCidades As New ADODB.Recordset
   ''' <summary>
   ''' TbPermissoes is filled by Get_Permissao_Usuario in Load. Its X_INCLUIR, X_ALTERAR and
   ''' X_EXCLUIR flags are read by Controla_Botoes, Relatorio, FormClosing and the search shortcut,
   ''' so it has to be open before any of them run.
   ''' </summary>
   Dim TbPermissoes As New ADODB.Recordset

   ''' <summary>
   ''' Screen snapshots used for change history. Case 4 of Controla_Botoes loads the current values
   ''' into Vetor_Dados_Atual and compares them with Vetor_Dados_Anterior when that array holds more
   ''' than one element. It then keeps the current values as the new Anterior. Case 1 resets both
   ''' arrays to a single element, so a fresh record has no earlier snapshot.
   ''' </summary>
   Dim Vetor_Dados_Atual(0) As String
   Dim Vetor_Dados_Anterior(0) As String

   ''' <summary>
   ''' Assigns toolbar icons from the main form's shared image list by fixed index. The history
   ''' button takes index 96, so the list must hold at least 97 images; otherwise the indexer throws
   ''' and the catch reports the error.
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
         btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
      Catch ex As Exception
         ' Errors are reported through Trata_Erros with the exception message and the method name;
         ' most handlers in this form end with this same pattern.
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Sets field and button states for a mode: 1 prepares a blank record, 3 opens the loaded record
   ''' for editing, and 4 returns to viewing and records the changes. Any other value only updates
   ''' the status bar. When the user has none of the insert, delete or alter rights, every mode gets
   ''' the same locked state, with Novo, Salvar, Editar and Excluir disabled.
   ''' </summary>
   Private Sub Controla_Botoes(ByVal Comando As Byte)
      Try
         frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
         ' DoEvents lets the status text paint before the work below runs.
         Application.DoEvents()
         If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
            Call Habilita_Campo(2, Me)
            btn_Novo.Enabled = False
            btn_Salvar.Enabled = False
            btn_Editar.Enabled = False
            btn_Excluir.Enabled = False
         Else
            Select Case Comando
               Case 1
                  ' For a new record, Excluir is enabled together with Salvar. When no code is
                  ' loaded, Excluir asks whether to cancel the new entry instead of deleting a
                  ' row.
                  If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                     Call Habilita_Campo(1, Me)
                     btn_Salvar.Enabled = True
                     btn_Excluir.Enabled = True
                  Else
                     Call Habilita_Campo(2, Me)
                     btn_Salvar.Enabled = False
                     btn_Excluir.Enabled = False
                  End If
                  Call Configura_Campos(Me)
                  ' ReDim with upper bound 0 leaves each array with one element. That is below the
                  ' "more than one" test in case 4, so the first view after a new record only
                  ' takes a snapshot and writes no history.
                  ReDim Vetor_Dados_Atual(0)
                  ReDim Vetor_Dados_Anterior(0)
                  btn_Novo.Enabled = False
                  btn_Editar.Enabled = False
                  btn_Cancelar.Enabled = True
                  ' The code box is filled from Busca_MaxItem over CD_CIDADE. The key that Gravar,
                  ' Relatorio, Cancelar and Excluir test is lbl_Cod, not this box; a non-numeric
                  ' lbl_Cod marks an unsaved record.
                  txt_Codigo.Text = Busca_MaxItem("CD_CIDADE", "TBL_ENDERECO_CIDADES", "")
                  ' The ANP code controls stay enabled only when the company type read from
                  ' TBL_EMPRESAS for Codigo_Empresa equals 5. For any other value they are
                  ' disabled. Case 3 repeats the same test.
                  If CDbl(Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_TIPO_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")) = 5 Then
                  Else
                     lab_Codigo_ANP.Enabled = False
                     txt_Codigo_ANP.Enabled = False
                     btn_Codigo_ANP.Enabled = False
                  End If
                  frm_Principal.ErrorProvider.Clear()
                  Call Formata_Campos()
               ' Case 3 changes nothing unless the user may alter records. Within that, delete is
               ' enabled separately according to the X_EXCLUIR flag.
               Case 3
                  If TbPermissoes.Fields("X_ALTERAR").Value = True Then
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
                     If CDbl(Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_TIPO_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")) = 5 Then
                     Else
                        lab_Codigo_ANP.Enabled = False
                        txt_Codigo_ANP.Enabled = False
                        btn_Codigo_ANP.Enabled = False
                     End If
                  End If
               Case 4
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
                  ' The current screen is captured first. History is written only when an earlier
                  ' snapshot exists, keyed by the code in lbl_Cod. The current values then become
                  ' the baseline for the next comparison.
                  Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                  If Vetor_Dados_Anterior.Length > 1 Then
                     Call Grava_Vetor_Dados_Tela(Me, "TBL_ENDERECO_CIDADES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                  End If
                  Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select
         End If
         frm_Principal.st_Status.Text = "Pronto."
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Prints the current city. An unsaved record is saved first, and the report is abandoned if
   ''' that save still leaves lbl_Cod non-numeric. For a loaded record under edit (Editar disabled),
   ''' a user with alter rights is asked whether to save. The report is then filtered to the single
   ''' city code.
   ''' </summary>
   Private Sub Relatorio()
      Try
         If Not IsNumeric(lbl_Cod.Text) Then
            Call Gravar(0)
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
         Else
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
               If Not btn_Editar.Enabled Then
                  If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                     Call Gravar(0)
                  End If
               End If
            End If
         End If

         frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
         Application.DoEvents()
         Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

         'Preeche a fórmula do relatório com o parametor
         Ds_Formula_Relatorio = "{SEL_ENDERECO_CIDADES.CD_CIDADE} = " & lbl_Cod.Text
         ' The formula set just above restricts rel_Cidades.lay to one city; for example, lbl_Cod
         ' 15 gives {SEL_ENDERECO_CIDADES.CD_CIDADE} = 15.
         Call Centra_Relatorio("rel_Cidades.lay", "RELAÇÃO DE CIDADES CADASTRADOS.", "Relatório de Cidades Cadastrados", Nothing, "", 0)
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Acts only while Editar is enabled, which case 4 allows only for users with alter rights. It
   ''' then switches to edit mode and moves focus to the city name.
   ''' </summary>
   Private Sub Alterar()
      Try
         If Not btn_Editar.Enabled Then Exit Sub
         Call Controla_Botoes(3)
         If txt_Cidade.Enabled Then txt_Cidade.Focus()
         frm_Principal.st_Status.Text = "Pronto."
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Discards unsaved edits. A saved record is reloaded from the database through
   ''' Codigo_Pesquisado and Localizar, while an unsaved one is cleared and returned to new mode.
   ''' </summary>
   Private Sub Cancelar()
      Try
         If IsNumeric(lbl_Cod.Text) Then
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
         Else
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
         End If
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' With a loaded record, asks for confirmation (No is the default button) and deletes the row by
   ''' CD_CIDADE. Without one, asks whether to drop the new entry. Either way, Novo(2) then closes
   ''' TbCidades and starts a blank record.
   ''' </summary>
   Private Sub Excluir()
      Try
         If Not btn_Excluir.Enabled Then Exit Sub
         frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
         Application.DoEvents()
         If IsNumeric(lbl_Cod.Text) Then
            If MsgBox("Confirma Exclusão da Cidade : " & Me.txt_Cidade.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            Call Loading_Inicia(False)
            Call Deleta_Dados("TBL_ENDERECO_CIDADES", "(CD_CIDADE = " & lbl_Cod.Text & ")")
         Else
            If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
         End If
         Call Novo(2)
         If txt_Cidade.Enabled Then txt_Cidade.Focus()
         frm_Principal.st_Status.Text = "Pronto."
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Validates the screen, then writes it into TbCidades and calls Update. Comando 0 also returns
   ''' the form to view mode, which records history; other values skip that step. It returns without
   ''' writing when Salvar is disabled or a validation error is flagged. Callers using Gravar(0)
   ''' detect a failed save by Salvar still being enabled afterwards.
   ''' </summary>
   Private Sub Gravar(ByVal Comando As Byte)
      Try

         If Not btn_Salvar.Enabled Then Exit Sub
         ' A Tab keystroke is queued to move focus off the field being edited.
         SendKeys.Send("{TAB}")
         frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

         ' UF and RAIS must be numeric and the city name non-blank. Each failure is flagged on the
         ' main form's ErrorProvider, and Verifica_ErrorProvider then decides whether any flagged
         ' error blocks the save.
         If Not IsNumeric(txt_UF.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código do Estado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         End If

         If Not IsNumeric(txt_Rais.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rais, "Código da Rais é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         End If

         If Trim(txt_Cidade.Text) = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nome da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         End If

         If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
         End If

         frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
         Application.DoEvents()
         Call Loading_Inicia(False)

         With TbCidades

            Dim SQL As String = ""
            ' The recordset is opened with cursor type 2 and lock type 2 (adOpenDynamic,
            ' adLockPessimistic). Selecting key 0 yields a recordset with the table's columns to
            ' append to. When the recordset is already open and lbl_Cod holds a code, it is the
            ' one Localizar opened on that row, and the fields below overwrite that row in place.
            If .State = 0 Then
               SQL = "SELECT * FROM DBO.TBL_ENDERECO_CIDADES WHERE (CD_CIDADE = 0)"
               .Open(SQL, , 2, 2)
               SQL = String.Empty
            Else
               ' When lbl_Cod is not a code but the recordset is still open from an earlier
               ' record, it is closed and reopened empty. This makes the insert go into a fresh
               ' set instead of the recordset Localizar left open.
               If Not IsNumeric(lbl_Cod.Text) Then
                  .Close()
                  SQL = "SELECT * FROM DBO.TBL_ENDERECO_CIDADES WHERE (CD_CIDADE = 0)"
                  .Open(SQL, , 2, 2)
                  SQL = String.Empty
               End If
            End If
            ' Only new rows get AddNew and the creating user; CD_USUARIOAT is set on every save.
            If Not IsNumeric(lbl_Cod.Text) Then
               .AddNew()
               .Fields("CD_USUARIO").Value = Codigo_Usuario
            End If
            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
            .Fields("DS_CIDADE").Value = txt_Cidade.Text
            .Fields("CD_ESTADO").Value = txt_UF.Text
            .Fields("DS_UF").Value = ed_UF.Text
            .Fields("NR_CEP").Value = txt_CEP.Text
            .Fields("CD_RAIS").Value = txt_Rais.Text
            ' CDbl throws on non-numeric text. Formata_Campos, which runs from Localizar, new mode
            ' and the Validating handlers, replaces non-numeric ISS and IBS text with 0. A throw
            ' here lands in the catch, which cancels the pending change.
            .Fields("AL_ISS").Value = CDbl(txt_ISS.Text)
            ' Optional text fields are stored as DBNull when they are blank or hold only spaces,
            ' not as empty strings.
            If Trim(txt_Codigo_Cidade_NFSE.Text) <> "" Then
               .Fields("DS_CODIGO_NFSE").Value = txt_Codigo_Cidade_NFSE.Text
            Else
               .Fields("DS_CODIGO_NFSE").Value = DBNull.Value
            End If

            If Trim(txt_Codigo_Tributacao_NFSe.Text) <> "" Then
               .Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value = txt_Codigo_Tributacao_NFSe.Text
            Else
               .Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value = DBNull.Value
            End If

            If Trim(txt_Codigo_ANP.Text) <> "" Then
               .Fields("CD_ANP").Value = txt_Codigo_ANP.Text
            Else
               .Fields("CD_ANP").Value = DBNull.Value
            End If

            If Trim(txt_NrCNPJ.Text) <> "" Then
               .Fields("NR_CPFCNPJ_PREFEITURA").Value = txt_NrCNPJ.Text
            Else
               .Fields("NR_CPFCNPJ_PREFEITURA").Value = DBNull.Value
            End If
            If Trim(txt_OBS.Text) <> "" Then
               .Fields("DS_OBS").Value = txt_OBS.Text
            Else
               .Fields("DS_OBS").Value = DBNull.Value
            End If
            .Fields("AL_IBS_MUNICIPAL").Value = CDbl(txt_AlIBS_Municipal.Text)
            ' Both combo boxes are stored by SelectedIndex, so the position of each item is the
            ' stored code. Localizar sets SelectedIndex back from the same columns.
            .Fields("CD_MODULO_NFSE_IMPORTACAO").Value = cmbModuloNfse.SelectedIndex
            .Fields("X_ESTRANGEIRA").Value = cmb_Estrangeira.SelectedIndex
            ' The update timestamp comes from the server through Busca_DataHora_Servidor, not from
            ' the local clock.
            .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            .Update()

         End With

         frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
         ' Controla_Botoes(4) runs before lbl_Cod receives the new key. For a new record, the
         ' snapshot arrays still hold the single element set by case 1, so no history is written
         ' with an empty code on the first save.
         If Comando = 0 Then Call Controla_Botoes(4)
         ' For a new row, CD_CIDADE is read back from the row just written and placed in lbl_Cod.
         ' This turns the screen into a saved record for later saves, printing and deletion.
         If Not IsNumeric(lbl_Cod.Text) Then
            lbl_Cod.Text = TbCidades.Fields("CD_CIDADE").Value
         End If
         frm_Principal.st_Status.Text = "Pronto."

      Catch ex As Exception
         ' On failure, the pending add or edit is cancelled only when the recordset is open and
         ' positioned on a row, because CancelUpdate needs a current record.
         If TbCidades.State = 1 AndAlso Not TbCidades.BOF AndAlso Not TbCidades.EOF Then TbCidades.CancelUpdate()
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Loads the row whose key is in Codigo_Pesquisado from SEL_ENDERECO_CIDADES into the screen,
   ''' then switches to view mode. Callers set Codigo_Pesquisado first, and it is cleared once the
   ''' query runs, so each load consumes it. For a numeric variable, comparing with Nothing means
   ''' comparing with 0, so a zero key returns at once.
   ''' </summary>
   Private Sub Localizar()
     Try

        If Codigo_Pesquisado = Nothing Then Exit Sub
        ' Type_Cast runs before loading. Fields whose column is null or not numeric are skipped
        ' below and keep the value they had after Type_Cast.
        Call Type_Cast(Me)
        frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
        Application.DoEvents()
        Call Loading_Inicia(False)

        With TbCidades

            ' Any previous record is closed first, because ADO cannot open a recordset that is
            ' already open.
            If .State = 1 Then .Close()

            Dim SQL As String = "SELECT * FROM DBO.SEL_ENDERECO_CIDADES WHERE (CD_CIDADE = " & Codigo_Pesquisado & ")"
            ' The recordset stays open after loading so Gravar can update this row in place.
            .Open(SQL, , 2, 2)
            Codigo_Pesquisado = Nothing
            SQL = String.Empty

            If IsNumeric(.Fields("CD_CIDADE").Value) Then lbl_Cod.Text = .Fields("CD_CIDADE").Value
            If IsNumeric(.Fields("CD_CIDADE").Value) Then txt_Codigo.Text = .Fields("CD_CIDADE").Value
            If IsNumeric(.Fields("CD_ESTADO").Value) Then txt_UF.Text = .Fields("CD_ESTADO").Value
            If IsNumeric(.Fields("AL_ISS").Value) Then txt_ISS.Text = .Fields("AL_ISS").Value

            If Not IsDBNull(.Fields("DS_CIDADE").Value) Then txt_Cidade.Text = .Fields("DS_CIDADE").Value

            If Not IsDBNull(.Fields("DS_UF").Value) Then ed_UF.Text = .Fields("DS_UF").Value

            If Not IsDBNull(.Fields("CD_RAIS").Value) Then txt_Rais.Text = .Fields("CD_RAIS").Value

            If Not IsDBNull(.Fields("NR_CEP").Value) Then txt_CEP.Text = .Fields("NR_CEP").Value

            If Not IsDBNull(.Fields("CD_ANP").Value) Then txt_Codigo_ANP.Text = .Fields("CD_ANP").Value

            If Not IsDBNull(.Fields("DS_CODIGO_NFSE").Value) Then txt_Codigo_Cidade_NFSE.Text = .Fields("DS_CODIGO_NFSE").Value
            If Not IsDBNull(.Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value) Then txt_Codigo_Tributacao_NFSe.Text = .Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value

            If Not IsDBNull(.Fields("NR_CPFCNPJ_PREFEITURA").Value) Then txt_NrCNPJ.Text = .Fields("NR_CPFCNPJ_PREFEITURA").Value

            If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
            If IsNumeric(.Fields("AL_IBS_MUNICIPAL").Value) Then txt_AlIBS_Municipal.Text = .Fields("AL_IBS_MUNICIPAL").Value

            cmb_Estrangeira.SelectedIndex = Convert.ToInt32(.Fields("X_ESTRANGEIRA").Value)

            ' A null NFS-e module column selects the first item, index 0.
            If Not IsDBNull(.Fields("CD_MODULO_NFSE_IMPORTACAO").Value) Then
                cmbModuloNfse.SelectedIndex = Convert.ToInt32(.Fields("CD_MODULO_NFSE_IMPORTACAO").Value)
            Else
                cmbModuloNfse.SelectedIndex = 0
            End If

            ' Dates are copied only when IsDate accepts them.
            If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
            If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            ' These label values come from columns of SEL_ENDERECO_CIDADES that Gravar never
            ' writes.
            If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
            If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            If Not IsDBNull(.Fields("DS_ESTADO").Value) Then lbl_UF.Text = .Fields("DS_ESTADO").Value

        End With

        ' The focused control's text is stored in txt_DescCampo. Several Validating handlers exit
        ' when their text equals it, so the value just loaded is not treated as a user edit when
        ' focus leaves.
        If Me.ActiveControl IsNot Nothing Then
            txt_DescCampo = Me.ActiveControl.Text
        End If

        Controla_Botoes(4)
        Call Formata_Campos()
        frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
        Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
   End Sub

   ''' <summary>
   ''' Starts a blank record. Comando 0 (shortcut, code box, Load) requires Novo to be enabled. If a
   ''' record is in edit or new mode (Editar disabled), it offers to save; if the user agrees and
   ''' Salvar is still enabled afterwards, the save failed and no new record is started. Comando 2,
   ''' used after a delete, closes TbCidades. Other values skip both checks.
   ''' </summary>
   Private Sub Novo(ByVal Comando As Byte)
      Try
         frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
         Application.DoEvents()
         If Comando = 0 Then
            If Not btn_Novo.Enabled Then Exit Sub
            If Not btn_Editar.Enabled Then
               If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                  Call Gravar(0)
                  If btn_Salvar.Enabled = True Then Exit Sub
               End If
            End If
         End If
         ' With TbCidades closed, the next Gravar finds State 0 and opens the empty key-0 set for
         ' an insert.
         If Comando = 2 Then
            If TbCidades.State = 1 Then TbCidades.Close()
         End If

         Call Type_Cast(Me)
         Call Controla_Botoes(1)
         frm_Principal.st_Status.Text = "Pronto."
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Replaces non-numeric ISS and IBS text with 0 and formats both with the Standard pattern,
   ''' which uses two decimals and the current culture's separators. For example, 5 becomes 5.00 and
   ''' blank becomes 0.00 under a culture that uses a decimal point.
   ''' </summary>
   Private Sub Formata_Campos()
      Try

         frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
         Application.DoEvents()

         If Not IsNumeric(txt_ISS.Text) Then txt_ISS.Text = 0
         If Not IsNumeric(txt_AlIBS_Municipal.Text) Then txt_AlIBS_Municipal.Text = 0

         txt_ISS.Text = Format(txt_ISS.Text, "Standard")
         txt_AlIBS_Municipal.Text = Format(txt_AlIBS_Municipal.Text, "Standard")

         frm_Principal.st_Status.Text = "Pronto."

      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Once the form has closed, releases both recordsets and passes the form to Libera_Form.
   ''' </summary>
   Private Sub frm_Cidades_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
      Try
         If TbCidades.State = 1 Then TbCidades.Close()
         TbCidades = Nothing
         If TbPermissoes.State = 1 Then TbPermissoes.Close()
         TbPermissoes = Nothing
         Call Libera_Form(Me)
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Only users with alter rights are prompted, and only while Editar is disabled. Cancel keeps
   ''' the form open. Yes saves and keeps the form open if Salvar is still enabled, meaning the save
   ''' failed. No clears the flagged errors, and disposes the form when the MDI parent is closing.
   ''' Afterwards, any remaining ErrorProvider error cancels the close.
   ''' </summary>
   Private Sub frm_Cidades_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
     Try
        If TbPermissoes.Fields("X_Alterar").Value = True Then
            If Not btn_Editar.Enabled Then
                Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                    Case vbCancel
                        e.Cancel = True
                        Exit Sub
                    Case vbYes
                        Call Gravar(0)
                        If btn_Salvar.Enabled = True Then e.Cancel = True : Exit Sub
                    Case vbNo
                        frm_Principal.ErrorProvider.Clear()
                        If e.CloseReason = CloseReason.MdiFormClosing Then
                            MyBase.Dispose()
                        End If
                End Select
            End If
            e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
        End If
    Catch ex As Exception
        Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
   End Sub

   ''' <summary>
   ''' Routes the configured shortcut keys (Cd_Novo, Cd_Salvar and so on) to the form's actions.
   ''' Comparing e.Shift with 0 limits each branch to presses without Shift. The toolbar buttons
   ''' send these same keys, so a click and its shortcut follow one path. Each branch exits after
   ''' its action, so at most one runs per key.
   ''' </summary>
   Private Sub frm_Cidades_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
      Try
         If e.KeyCode = Cd_Novo And e.Shift = 0 Then
            e.Handled = False
            Call Novo(0)
            If txt_Cidade.Enabled Then txt_Cidade.Focus()
            Exit Sub
         End If

         If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
            e.Handled = False
            Call Gravar(0)
            Exit Sub
         End If

         ' Before searching, a record under edit can be saved, and Verifica_Localizar decides
         ' whether to ask; declining clears the error marks. Any error still flagged then stops
         ' the search. Otherwise the search form opens, and Localizar loads whatever
         ' Codigo_Pesquisado holds afterwards. If the key is still unset, Localizar returns
         ' without changes.
         If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
            e.Handled = False
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
               If Not btn_Editar.Enabled Then
                  If Verifica_Localizar(lbl_Cod.Text, "TBL_ENDERECO_CIDADES", "CD_CIDADE", 0) Then
                     If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                     Else
                        frm_Principal.ErrorProvider.Clear()
                     End If
                  End If
               End If
            End If
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidades", False, False)
            Call Localizar()
            Exit Sub
         End If

         If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
            e.Handled = False
            Call Relatorio()
            Exit Sub
         End If

         If e.KeyCode = Cd_Editar And e.Shift = 0 Then
            e.Handled = False
            Call Alterar()
            Exit Sub
         End If

         If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
            e.Handled = False
            Call Excluir()
            Exit Sub
         End If

         If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
            e.Handled = False
            If txt_Cidade.Enabled Then txt_Cidade.Focus()
            Call Cancelar()
            Exit Sub
         End If

         ' Cd_InfoTab shows table information for both the table and its view.
         If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
            e.Handled = False
            Call Informacao_Tabelas(Me, "TBL_ENDERECO_CIDADES", "SEL_ENDERECO_CIDADES")
            Exit Sub
         End If

         If e.KeyCode = Cd_Sair And e.Shift = 0 Then
            e.Handled = False
            Me.Close()
         End If
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Enter_Tab is applied to every key press the form receives.
   ''' </summary>
   Private Sub frm_Cidades_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
      Try
         Call Enter_Tab(Me, e)
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' The order of Load matters. Permissions are loaded first because Controla_Botoes reads them.
   ''' Menu hints, images and stored settings come next. The recordset's connection and client
   ''' cursor (3, adUseClient) are set before Novo(0) prepares the first blank record.
   ''' </summary>
   Private Sub frm_Cidades_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Try
         Call Get_Permissao_Usuario(TbPermissoes, Me)
         Call Dicas_BarraMenu(Me, bar_Menu)
         Call Carrega_Imagens()
         Call Carrega_Configuracoes_Formulario(Me)
         Call Cria_TxtFoco(Me)

         TbCidades.ActiveConnection = CnBanco
         TbCidades.CursorLocation = 3 'AdUseClient

         Call Novo(0)
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_OBS_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
      Call ComFocus(Me, Me.txt_OBS, "Observações Gerais da Cidade.", 0)
   End Sub

   Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
      Call SemFocus(Me, txt_OBS, 1)
   End Sub

   ''' <summary>
   ''' Pressing Enter in the observations field offers to save. The numeric fields are formatted
   ''' first so that Gravar's CDbl conversions receive numbers.
   ''' </summary>
   Private Sub txt_OBS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
      If e.KeyCode = Keys.Enter Then
         If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
            Call Formata_Campos()
            Call Gravar(0)
         End If
      End If
   End Sub

   Private Sub txt_Cidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.GotFocus
      Try
         Call ComFocus(Me, txt_Cidade, "Nome da Cidade.", 0)
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Cidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress
      e.KeyChar = Letras(e.KeyChar, False)
   End Sub

   ''' <summary>
   ''' Skips when the text is unchanged since focus (txt_DescCampo). Otherwise a blank name sets the
   ''' error, and a non-blank one clears it with an empty message.
   ''' </summary>
   Private Sub txt_Cidade_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
      Try
         If txt_Cidade.Text = txt_DescCampo Then Exit Sub
         If Trim(txt_Cidade.Text) = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "O Nome da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
         End If
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Each toolbar button sends its shortcut key, named by Busca_Descricao_Tecla and wrapped in
   ''' braces, so the form's KeyDown handler does the work.
   ''' </summary>
   Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
      Try
         SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
      Try
         SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
      Try
         SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
      Try
         ' frm_Chamou records this form before the search key is sent.
         frm_Chamou = Me.Name
         SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
      Try
         SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
      Try
         SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
      Try
         SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
      Try
         SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
      Try
         SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
      Try
         SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Cidade_TextChanged(sender As Object, e As EventArgs) Handles txt_Cidade.TextChanged

   End Sub

   ''' <summary>
   ''' When the form is opened with frm_Nome set to "CHAMOU_CADASTRO" and a positive
   ''' Codigo_Pesquisado, it loads that record once shown. This happens after Load has already
   ''' prepared a blank one.
   ''' </summary>
   Private Sub frm_Cidades_Shown(sender As Object, e As EventArgs) Handles Me.Shown
      Try
         Select Case frm_Nome
            Case "CHAMOU_CADASTRO"
               If Codigo_Pesquisado > 0 Then Call Localizar()
         End Select
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

    Private Sub txt_Cidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Cidade.LostFocus
        Try
            Call SemFocus(Me, txt_Cidade, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UF_GotFocus(sender As Object, e As EventArgs) Handles txt_UF.GotFocus
        Call ComFocus(Me, Me.txt_UF, "Código do Estado / UF.", 1)
    End Sub

    Private Sub txt_UF_LostFocus(sender As Object, e As EventArgs) Handles txt_UF.LostFocus
        Call SemFocus(Me, txt_UF, 1)
    End Sub

    Private Sub txt_UF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UF.KeyDown
        Try
            ' The search key in the UF box opens the same state search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_UF_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UF.KeyPress
        ' Each key press passes through Numeros by its character code, and the returned code
        ' replaces the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank code flags an error and clears the state name and abbreviation. A numeric code is
    ''' looked up in TBL_ENDERECO_ESTADOS. No match flags an error and cancels validation so focus
    ''' stays; a match fills lbl_UF and ed_UF, and ed_UF is what Gravar stores as DS_UF. Non-numeric
    ''' text clears both fields and the error.
    ''' </summary>
    Private Sub txt_UF_Validating(sender As Object, e As CancelEventArgs) Handles txt_UF.Validating
        Try
            If Trim(txt_UF.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código da UF/Estado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_UF.Text = ""
                ed_UF.Text = ""
                Exit Sub
            End If

            ' This unchanged check comes after the blank check, so an empty code is flagged even
            ' when it was already empty on entry.
            If txt_UF.Text = txt_DescCampo Then Exit Sub

            'Aqui verifica se é número somente quando é digitado
            If IsNumeric(txt_UF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                Application.DoEvents()

                Dim TbEstados As New ADODB.Recordset
                Dim SQL As String
                With TbEstados
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3 'AdUseClient
                    SQL = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & txt_UF.Text
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbEstados, SQL)
                    SQL = String.Empty
                    ' RecordCount is reliable here because the cursor location was set to
                    ' client-side before opening.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_UF.Text = .Fields("DS_ESTADO").Value
                        ed_UF.Text = .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' This lookup recordset is closed and released inside the handler and is
                    ' separate from TbCidades.
                    .Close()
                End With
                TbEstados = Nothing
                'Ainda não digitou nada
            Else
                lbl_UF.Text = ""
                ed_UF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_UF_Click(sender As Object, e As EventArgs) Handles btn_UF.Click
        Try
            ' frm_Nome gets the form name plus "_Estados" before the three-column search opens
            ' with "frm_Estados".
            frm_Nome = Me.Name & "_Estados"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CEP_GotFocus(sender As Object, e As EventArgs) Handles txt_CEP.GotFocus
        Call ComFocus(Me, Me.txt_CEP, "Número do CEP.", 1)
    End Sub

    Private Sub txt_CEP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CEP.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CEP_LostFocus(sender As Object, e As EventArgs) Handles txt_CEP.LostFocus
        Call SemFocus(Me, txt_CEP, 1)
    End Sub

    ''' <summary>
    ''' Normalises the postal code to 8 digits with a hyphen after the fifth. Blank becomes 0,
    ''' hyphens are removed, the number is zero-padded, and the digits from the sixth onward follow
    ''' the hyphen. For example, 1310100 becomes 01310100 and then 01310-100, and blank gives
    ''' 00000-000.
    ''' </summary>
    Private Sub txt_CEP_Validating(sender As Object, e As CancelEventArgs) Handles txt_CEP.Validating
        If Trim(txt_CEP.Text) = "" Then txt_CEP.Text = 0
        txt_CEP.Text = Replace(txt_CEP.Text, "-", "")
        txt_CEP.Text = Format(CDbl(txt_CEP.Text), "00000000")
        txt_CEP.Text = Mid(txt_CEP.Text, 1, 5) & "-" & Mid(txt_CEP.Text, 6, 8)
    End Sub

    Private Sub txt_Rais_GotFocus(sender As Object, e As EventArgs) Handles txt_Rais.GotFocus
        Call ComFocus(Me, Me.txt_Rais, "Código IBGE/RAIS do Município.", 1)
    End Sub

    Private Sub txt_Rais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Rais.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Rais_LostFocus(sender As Object, e As EventArgs) Handles txt_Rais.LostFocus
        Call SemFocus(Me, txt_Rais, 1)
    End Sub

    Private Sub txt_Rais_Validating(sender As Object, e As CancelEventArgs) Handles txt_Rais.Validating
        ' RAIS must be numeric; Gravar repeats this check before writing.
        If Not IsNumeric(txt_Rais.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rais, "Código IBGE/RAIS do Municipio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rais, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_Codigo_ANP_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo_ANP.GotFocus
        Call ComFocus(Me, Me.txt_Codigo_ANP, "Número da Cidade na ANP.", 0)
    End Sub

    Private Sub txt_Codigo_ANP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo_ANP.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Codigo_ANP_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo_ANP.LostFocus
        Call SemFocus(Me, txt_Codigo_ANP, 1)
    End Sub

    ''' <summary>
    ''' Checks a non-blank ANP code against an Excel sheet in the application's "Tabelas Apoio"
    ''' folder. The first file whose name starts with T018 is opened, and its Localidade sheet is
    ''' searched for the code. Rows whose localities column holds the 'CÓDIGO ANP (DNE)' label text
    ''' are excluded. No match flags an error; a blank or found code clears it, and unchanged text
    ''' is skipped.
    ''' </summary>
    Private Sub txt_Codigo_ANP_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo_ANP.Validating
        Try
            If txt_Codigo_ANP.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Codigo_ANP.Text) <> "" Then
                Dim Ds_Tabela As New DataSet
                Dim Bs_Tabela As New BindingSource
                Dim SqlWhere As String = "([TABELA DE CÓDIGO DE LOCALIDADES ANP] <> 'CÓDIGO ANP (DNE)') AND ([TABELA DE CÓDIGO DE LOCALIDADES ANP] = ?)"
                Dim Sql As String = "SELECT * FROM [Localidade$] WHERE " & SqlWhere
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                Dim Str As String = ""
                ' Str keeps the last file name examined. The loop stops early on a T018 prefix, so
                ' the check after it tells a match from an exhausted list. An empty folder leaves
                ' Str blank and shows the message, and a missing folder makes GetFiles throw into
                ' the catch.
                Dim Files() As String = IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\Tabelas Apoio")
                For i As Integer = 0 To UBound(Files)
                    Str = Split(Files(i).ToString, My.Application.Info.DirectoryPath & "\Tabelas Apoio\")(1)
                    If Mid(Str, 1, 4) = "T018" Then
                        Exit For
                    End If
                Next
                If Mid(Str, 1, 4) <> "T018" Then
                    MsgBox("Tabela de Apoio ANP [Localidades] não Encontrada!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If
                Dim Cnn As String
                ' The Jet OLE DB provider with Extended Properties Excel 8.0 opens the file as a
                ' workbook, and [Localidade$] in the query addresses a worksheet by name.
                Cnn = "Provider=Microsoft.Jet.OleDb.4.0;data source=" & My.Application.Info.DirectoryPath & "\Tabelas Apoio\" & Str & ";Extended Properties=Excel 8.0;"
                Dim Da As New OleDbDataAdapter(Sql, Cnn)
                ' OLE DB parameters are positional, so the name @Codigo is ignored and the value
                ' fills the single ? in the WHERE clause.
                Da.SelectCommand.Parameters.AddWithValue("@Codigo", txt_Codigo_ANP.Text)
                Da.Fill(Ds_Tabela, 0)
                Bs_Tabela.DataSource = Ds_Tabela
                ' The row count of the first filled table decides the result: any row left after
                ' the filters counts as a match.
                If Ds_Tabela.Tables(0).Rows.Count <= 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo_ANP, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo_ANP, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo_ANP, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Codigo_ANP_Click(sender As Object, e As EventArgs) Handles btn_Codigo_ANP.Click
        Try
            frm_Nome = Me.Name
            ' Opens the ANP localities search with frm_Nome set to this form.
            Call Centra_Pesquisa(frm_PesqANP_Localidades, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

   Private Sub txt_Codigo_Cidade_NFSE_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Cidade_NFSE.GotFocus
      Call ComFocus(Me, Me.txt_Codigo_Cidade_NFSE, "Código da Cidade para NFS-e.", 0)
   End Sub

   Private Sub txt_Codigo_Cidade_NFSE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo_Cidade_NFSE.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Codigo_Cidade_NFSE_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Cidade_NFSE.LostFocus
        Call SemFocus(Me, txt_Codigo_Cidade_NFSE, 1)
    End Sub

   Private Sub txt_Codigo_Tributacao_NFSe_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Tributacao_NFSe.GotFocus
      Call ComFocus(Me, Me.txt_Codigo_Tributacao_NFSe, "Código da Tributação NFS-e.", 0)
   End Sub

   Private Sub txt_Codigo_Tributacao_NFSe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo_Tributacao_NFSe.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Codigo_Tributacao_NFSe_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Tributacao_NFSe.LostFocus
        Call SemFocus(Me, txt_Codigo_Tributacao_NFSe, 1)
    End Sub

    ''' <summary>
    ''' History can only be shown for a saved record, so the button does nothing while lbl_Cod is
    ''' not numeric.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_ISS_GotFocus(sender As Object, e As EventArgs) Handles txt_ISS.GotFocus
        Call ComFocus(Me, Me.txt_ISS, "Percentual de ISS.", 0)
    End Sub

    Private Sub txt_ISS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ISS.KeyPress
        ' NumerosD receives the character code and the field's current text, and its result
        ' replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_ISS_LostFocus(sender As Object, e As EventArgs) Handles txt_ISS.LostFocus
        Call SemFocus(Me, txt_ISS, 1)
    End Sub

    Private Sub txt_ISS_Validating(sender As Object, e As CancelEventArgs) Handles txt_ISS.Validating
        Try
            ' ISS is reformatted only when its text changed since focus.
            If txt_ISS.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, Me.txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

   Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' A numeric code typed here is looked up in TBL_ENDERECO_CIDADES. When found, its key goes
    ''' into Codigo_Pesquisado and Localizar loads it. When not found, the user is told the box is
    ''' only for searching, the box is cleared and Novo(0) is called, which proceeds only while Novo
    ''' is enabled and may first offer to save. Non-numeric text does nothing.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim Tb As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3 'AdUseClient
                    Dim SQL As String = "SELECT CD_CIDADE FROM DBO.TBL_ENDERECO_CIDADES WHERE (CD_CIDADE = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, SQL)
                    SQL = String.Empty
                    If .RecordCount > 0 Then
                        ' The key is handed to Localizar through the shared Codigo_Pesquisado, the
                        ' same channel Cancelar and Shown use.
                        Codigo_Pesquisado = .Fields("CD_CIDADE").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & _
                               "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        If txt_Cidade.Enabled Then txt_Cidade.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With
                Tb = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCNPJ_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCNPJ.GotFocus
        Call ComFocus(Me, Me.txt_NrCNPJ, "Número do CNPJ/CPF.", 0)
    End Sub

    Private Sub txt_NrCNPJ_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCNPJ.LostFocus
        Call SemFocus(Me, txt_NrCNPJ, 1)
    End Sub

    ''' <summary>
    ''' Strips dots, slashes and hyphens, then treats 11 digits as a CPF and 14 as a CNPJ, flagging
    ''' any other length. A valid number is reformatted by Formata_CNPJ_CPF and its error cleared;
    ''' an invalid one is flagged with its digits in the message. For example, 12.345.678/0001-00
    ''' becomes 14 characters and goes to the CNPJ check. Blank text leaves the field and any
    ''' earlier error as they were.
    ''' </summary>
    Private Sub txt_NrCNPJ_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCNPJ.Validating
        Try
            If txt_NrCNPJ.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_NrCNPJ.Text) <> "" Then
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, ".", "")
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "/", "")
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "-", "")
                ' Both Not tests must hold, so only lengths other than 11 and 14 are flagged here.
                If Not Len(txt_NrCNPJ.Text) = 14 And Not Len(txt_NrCNPJ.Text) = 11 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
                Else
                    If Len(txt_NrCNPJ.Text) = 11 Then
                        If CPF_Valido(txt_NrCNPJ.Text) Then
                            txt_NrCNPJ.Text = Formata_CNPJ_CPF(Me, txt_NrCNPJ.Text)
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                        End If
                    ElseIf Len(txt_NrCNPJ.Text) = 14 Then
                        If UtilitarioTexto.CnpjValido(txt_NrCNPJ.Text) Then
                            txt_NrCNPJ.Text = Formata_CNPJ_CPF(Me, txt_NrCNPJ.Text)
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

   Private Sub txt_AlIBS_Municipal_Validating(sender As Object, e As CancelEventArgs) Handles txt_AlIBS_Municipal.Validating
      Try
         ' The IBS rate is reformatted only when its text changed since focus.
         If txt_AlIBS_Municipal.Text = txt_DescCampo Then Exit Sub
         Call Formata_Campos()
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_AlIBS_Municipal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AlIBS_Municipal.KeyPress
      'Aqui controla as dígitações
      e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
   End Sub

End Class
