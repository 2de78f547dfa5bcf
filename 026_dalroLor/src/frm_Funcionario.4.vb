' Loads one employee record into the form's controls by entity code, and resets the form for a new
' record. Localizar reads Codigo_Pesquisado and opens TbFuncionario on the SEL_FUNCIONARIOS view,
' filtered by that code plus the text from Get_Filtro_Entidade_Filial. It copies each column into
' a control only when the value is numeric, a date, or non-null, and then calls
' Controla_Botoes(4). Novo may offer to save through Gravar(0), closes the recordset when Comando
' is 2, and then calls Formata_Campos and Controla_Botoes(1). Codigo_Pesquisado is shared state:
' it must be set before Localizar runs, and Localizar sets it back to zero once the query is open.
Imports System.Runtime.InteropServices
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports ADODB.DataTypeEnum

Partial Public Class frm_Funcionario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from the single row matching Codigo_Pesquisado; TbFuncionario stays open
    ''' afterwards, and Novo(2) is the path shown here that closes it.
    ''' </summary>
    Private Sub Localizar()

        Try
            ' A zero code means nothing was chosen, so the method returns before touching the
            ' status bar or the recordset.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the blocking database query starts.
            Application.DoEvents()

            Loading_Inicia(False)

            With TbFuncionario
                ' ADO raises an error when Open is called on a Recordset that is already open, so
                ' any previous result is closed first.
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                ' With Codigo_Pesquisado = 15 this yields "SELECT * FROM DBO.SEL_FUNCIONARIOS
                ' WHERE (CD_ENTIDADE = 15)" followed by whatever extra condition
                ' Get_Filtro_Entidade_Filial returns for this form.
                Dim sql As String = "SELECT * FROM DBO.SEL_FUNCIONARIOS WHERE " & _
                      "(CD_ENTIDADE = " & Codigo_Pesquisado & ")" &
                      Get_Filtro_Entidade_Filial(Me)
                .Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Clearing the code makes a repeated call without a new selection exit at the
                ' guard above.
                Codigo_Pesquisado = 0
                sql = String.Empty

                ' When the count is not positive, no control is written, but the buttons are still
                ' set to state 4, exactly as on a successful load.
                If .RecordCount <= 0 Then

                    Controla_Botoes(4)
                    Exit Sub

                End If

                ' Numeric columns pass IsNumeric first, so a NULL leaves the existing text in the
                ' control instead of writing an empty value.
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Codigo.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then lbl_Cod.Text = .Fields("CD_ENTIDADE").Value

                If IsNumeric(.Fields("CD_CIDADE").Value) Then txt_Cidade.Text = .Fields("CD_CIDADE").Value
                If IsNumeric(.Fields("NR_NUMERO").Value) Then txt_Numero.Text = .Fields("NR_NUMERO").Value

                If IsNumeric(.Fields("NR_CADASTRO_PROFISSIONAL_CIDASC").Value) Then txtCadastroProfissionalCidasc.Text = .Fields("NR_CADASTRO_PROFISSIONAL_CIDASC").Value

                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("NR_MATRICULA").Value) Then txt_NrMatricula.Text = .Fields("NR_MATRICULA").Value
                If IsNumeric(.Fields("VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA").Value) Then _
                   txt_VlComissao_Entrega_NF.Text = .Fields("VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA").Value

                ' Date columns are tested with IsDate, so NULL or non-date values leave the label
                ' or textbox as it was.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If IsDate(.Fields("DT_ANIVERSARIO").Value) Then txt_DtAniversario.Text = .Fields("DT_ANIVERSARIO").Value

                If IsDate(.Fields("DT_VENCIMENTO").Value) Then txt_DtValidade_CNH.Text = .Fields("DT_VENCIMENTO").Value
                If IsDate(.Fields("DT_VALIDADE_MOPP").Value) Then txt_DtValidade_MOPP.Text = .Fields("DT_VALIDADE_MOPP").Value

                ' Text columns are copied only when not DBNull; an empty string from the database
                ' still overwrites the control.
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then txt_Entidade.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("NR_CPFCNPJ").Value) Then txt_NrCNPJ.Text = .Fields("NR_CPFCNPJ").Value
                If Not IsDBNull(.Fields("DS_FANTASIA").Value) Then txt_Fantasia.Text = .Fields("DS_FANTASIA").Value
                If Not IsDBNull(.Fields("NR_CEP").Value) Then txt_CEP.Text = .Fields("NR_CEP").Value
                If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then txt_Endereco.Text = .Fields("DS_ENDERECO").Value
                If Not IsDBNull(.Fields("NR_CAIXAPOSTAL").Value) Then txt_CxPostal.Text = .Fields("NR_CAIXAPOSTAL").Value
                If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then txt_Complemento.Text = .Fields("DS_COMPLEMENTO").Value
                If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then txt_Bairro.Text = .Fields("DS_BAIRRO").Value
                If Not IsDBNull(.Fields("DS_LETRA").Value) Then txt_Letra.Text = .Fields("DS_LETRA").Value
                If Not IsDBNull(.Fields("NR_RG").Value) Then txt_RG.Text = .Fields("NR_RG").Value
                If Not IsDBNull(.Fields("DS_ORGAO_EXPEDIDOR_RG").Value) Then txt_RG_Orgao_Expedidor.Text = .Fields("DS_ORGAO_EXPEDIDOR_RG").Value
                If Not IsDBNull(.Fields("DS_UF_RG").Value) Then txt_RG_UF.Text = .Fields("DS_UF_RG").Value
                If Not IsDBNull(.Fields("NR_DDD").Value) Then txt_DDD.Text = .Fields("NR_DDD").Value
                If Not IsDBNull(.Fields("NR_TELEFONE").Value) Then txt_Telefone.Text = .Fields("NR_TELEFONE").Value
                If Not IsDBNull(.Fields("NR_FAX").Value) Then txt_Fax.Text = .Fields("NR_FAX").Value
                If Not IsDBNull(.Fields("NR_DDD_CELULAR").Value) Then txt_DDD_Celular.Text = .Fields("NR_DDD_CELULAR").Value
                If Not IsDBNull(.Fields("NR_CELULAR").Value) Then txt_Celular.Text = .Fields("NR_CELULAR").Value
                If Not IsDBNull(.Fields("DS_HOME_PAGE").Value) Then txt_Site.Text = .Fields("DS_HOME_PAGE").Value
                If Not IsDBNull(.Fields("DS_EMAIL").Value) Then txt_Email.Text = .Fields("DS_EMAIL").Value
                If Not IsDBNull(.Fields("DS_PAI").Value) Then txt_Pai.Text = .Fields("DS_PAI").Value
                If Not IsDBNull(.Fields("DS_MAE").Value) Then txt_Mae.Text = .Fields("DS_MAE").Value
                If Not IsDBNull(.Fields("DS_CONJUGUE").Value) Then txt_Conjuge.Text = .Fields("DS_CONJUGUE").Value
                If Not IsDBNull(.Fields("DS_EMPRESAANT").Value) Then txt_EmpresaTrabalho.Text = .Fields("DS_EMPRESAANT").Value
                If Not IsDBNull(.Fields("DS_ESCOLARIDADE").Value) Then txt_Escolaridade.Text = .Fields("DS_ESCOLARIDADE").Value
                If Not IsDBNull(.Fields("DS_NATURALIDADE").Value) Then txt_Naturalidade.Text = .Fields("DS_NATURALIDADE").Value
                If Not IsDBNull(.Fields("DS_PROFISSAO").Value) Then txt_Profissao.Text = .Fields("DS_PROFISSAO").Value
                If Not IsDBNull(.Fields("NR_CREA").Value) Then txt_NrCrea.Text = .Fields("NR_CREA").Value
                If Not IsDBNull(.Fields("NR_CRC_CONTADOR").Value) Then txt_NrCRC.Text = .Fields("NR_CRC_CONTADOR").Value

                If Not IsDBNull(.Fields("NR_CNH").Value) Then txt_NrCNH.Text = .Fields("NR_CNH").Value
                If Not IsDBNull(.Fields("DS_CATEGORIA_CNH").Value) Then txt_Categoria_CNH.Text = .Fields("DS_CATEGORIA_CNH").Value
                If Not IsDBNull(.Fields("NR_REGISTRO").Value) Then txt_NrRegistro.Text = .Fields("NR_REGISTRO").Value
                If Not IsDBNull(.Fields("NR_MOPP").Value) Then txt_NrMOPP.Text = .Fields("NR_MOPP").Value

                If Not IsDBNull(.Fields("CD_OPERADORA").Value) Then txt_Operadora_Celular.Text = .Fields("CD_OPERADORA").Value
                If Not IsDBNull(.Fields("DS_FILIAL_ENTIDADE").Value) Then txt_Filiais.Text = .Fields("DS_FILIAL_ENTIDADE").Value



                If Not IsDBNull(.Fields("CD_DEPARTAMENTO").Value) Then
                    ' The department code is written into the ucPesquisaDepartamento hosted in
                    ' ehtDepartamento; the DirectCast throws if the hosted child is another type,
                    ' and the Catch below handles it.
                    DirectCast(ehtDepartamento.Child, ucPesquisaDepartamento).txtCodDepartamento.Text = .Fields("CD_DEPARTAMENTO").Value

                    ' The description is not part of the view row, so it comes from a second query
                    ' keyed on the same CD_DEPARTAMENTO value.
                    DirectCast(ehtDepartamento.Child, ucPesquisaDepartamento).txbDescDepartamento.Text = retornarValorConsulta(Of String)("SELECT DS_DEPARTAMENTO FROM TBL_DEPARTAMENTOS WHERE CD_DEPARTAMENTO = " & .Fields("CD_DEPARTAMENTO").Value, Nothing, False)
                End If

                If Not IsDBNull(.Fields("NR_HORA_EXPEDIENTE").Value) Then
                    Me.txthoraExpediente.Text = .Fields("NR_HORA_EXPEDIENTE").Value
                End If

                If IsNumeric(.Fields("CD_GERENTE").Value) Then
                    txtGerente.Text = .Fields("CD_GERENTE").Value
                    ' The manager's name is looked up in TBL_ENTIDADES using the code just placed
                    ' in txtGerente, with an empty string passed as the second argument.
                    lbl_Gerente.Text = retornarValorConsulta(Of String)($"SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {txtGerente.Text}", "", False)
                End If

                If Not IsDBNull(.Fields("CD_EXPEDIENTE_ID").Value) Then
                    txt_Expediente.Text = .Fields("CD_EXPEDIENTE_ID").Value
                    ' Only CD_EXPEDIENTE_ID is tested for NULL; the description is assigned from
                    ' its own column without a separate check.
                    lbl_descricao.Text = .Fields("DS_FUNCIONARIOS_EXPEDIENTE").Value
                End If

                ' X_ATIVO is used directly as the list position, so 0 selects the first item and 1
                ' the second; Convert.ToInt32 throws on a NULL, and the Catch below handles it.
                cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                ' The city label joins the two columns as "city/UF", and it is written only when
                ' DS_CIDADE is not NULL.
                If Not IsDBNull(.Fields("DS_CIDADE").Value) Then lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value

                If Not IsDBNull(.Fields("DS_OPERADORA").Value) Then lbl_Operadora_Celular.Text = .Fields("DS_OPERADORA").Value

                ' Same conversion rule as X_ATIVO: the column value becomes the selected index of
                ' cmbBloquearNFVenda.
                cmbBloquearNFVenda.SelectedIndex = Convert.ToInt32(.Fields("X_BLOQUEAR_NF_VENDA").Value)

            End With

            ' After loading, txt_DescCampo takes the text of whichever control has focus.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Controla_Botoes(4)


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The message carries the method name from reflection; on this path the status bar
            ' keeps its "Aguarde..." text instead of returning to "Pronto.".
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Comando 0 runs the save prompt and Comando 2 closes the recordset; any other value skips
    ''' both branches and only clears and formats the form.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If (Comando = 0) Then

                ' With btn_Novo disabled, a Comando 0 call stops here, after the status text has
                ' already been changed.
                If Not btn_Novo.Enabled Then Exit Sub

                ' When btn_Editar is disabled, the user is asked whether to save; Gravar(0) runs
                ' only on Yes, and either answer goes on to reset the form.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If

            End If

            If (Comando = 2) Then
                ' State 1 is adStateOpen, so this releases the record that Localizar left open.
                If TbFuncionario.State = 1 Then TbFuncionario.Close()
            End If


            ' Type_Cast runs before Formata_Campos and before the buttons switch to state 1, the
            ' same call Localizar makes before filling the controls.
            Type_Cast(Me)

            Formata_Campos()
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)

        End Try

    End Sub

End Class
