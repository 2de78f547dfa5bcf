' Saves the service being edited on this form into DBO.TBL_MATERIAIS through an ADO recordset on
' the shared connection CnBanco. Gravar first fills in a missing code, marks bad required fields
' on frm_Principal's ErrorProvider and, unless duplicates are allowed, rejects an identification
' code that is already in use; any remaining mark stops the save. It then makes sure unit 1
' exists, opens the row for the code (or an empty set), adds a row when Verifica_Existe finds
' none, copies the form fields into columns and calls Update. Afterwards it either passes the code
' back to the form named in frm_Detalhamento and closes, or reloads the record through Localizar,
' while frm_Principal.st_Status reports each stage.
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs validation, then the write, then the hand-back, in that order; an early Exit Sub in any
    ''' stage still passes through Finally, so the recordset is handed to Fechar_Recordset on every
    ''' path.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        ' Declared before Try so that the Catch and Finally blocks can still reach the recordset
        ' after a failure at any step.
        Dim Tb As New Recordset
        Try
            ' Saving only proceeds while btn_Salvar is enabled; otherwise the method returns with
            ' no message, so whatever disables that button also blocks this path.
            If Not btn_Salvar.Enabled Then Exit Sub

            ' SendKeys only queues a Tab keystroke for the active window; it is handled when
            ' messages are pumped, such as by the DoEvents call two lines below.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the slower checks and database calls
            ' that follow.
            Application.DoEvents()

            ' A non-numeric code is replaced with the value from Busca_MaxItem on CD_MATERIAL, so
            ' in the usual case txt_Codigo is numeric by the time the row is looked up further
            ' down.
            If Not IsNumeric(txt_Codigo.Text) Then txt_Codigo.Text = Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")
            ' None of these checks exits; each failure only marks its control on the shared
            ' ErrorProvider, so every missing field is flagged in one pass and the single gate
            ' below decides whether to stop.
            If Trim(txt_Servico.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nome do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_SubGrupo.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Código do Sub-Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Lista_Servico.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lista_Servico, "Código do Tipo de Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Genero.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Genero, "Código do Gênero do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Unidade.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Código da Unidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)


            ' Uses And rather than AndAlso, so Verifica_ErrorProvider is evaluated even when the
            ' identification text is empty; the duplicate lookup only runs when the field has text
            ' and no other field is marked yet.
            If txt_CodIdentificacao.Text <> "" And Not Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Read on every save, so a change to that setting takes effect at the next save
                ' without reopening the form.
                Dim PermitirCodigoDuplicado As Boolean = ObterPermitirCodigoIdentificacaoDuplicado()
                If Not PermitirCodigoDuplicado Then
                    If ObterCodigoIdentificacaoDuplicado() Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CodIdentificacao, "Código de Identificação já existe.", ErrorIconAlignment.MiddleLeft)
                        ' Leaves without the warning box shown at the general gate; the user sees
                        ' only the error icon next to the identification field.
                        Exit Sub
                    Else
                        ' Provider_Erro is called with an empty message for this field both when
                        ' the code is unique and when duplicates are permitted.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CodIdentificacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CodIdentificacao, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If


            ' Single gate for all marks set above: any marked control stops the save before the
            ' database is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' The style value 48 + 0 is the exclamation icon with an OK button only.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48 + 0, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Unidade Existe."
            Application.DoEvents()

            ' Unit code 1 is created on demand before the material row is written; when the count
            ' is zero or less, the INSERT runs directly on CnBanco with Codigo_Usuario as both
            ' creator and updater. No transaction is opened here, so the unit row stays even if
            ' the later Update fails.
            If Busca_Count("TBL_MATERIAIS_UNIDADE", "CD_UNIDADE = 1") <= 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Unidade de Serviços [Unidade Código 1]."
                Application.DoEvents()
                ' The pieces join as ")VALUES(" without spaces, which is still valid SQL; when
                ' editing, keep the column list and the value list in the same order.
                CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_UNIDADE " &
                                "(" &
                                "CD_UNIDADE, " &
                                "CD_USUARIO, " &
                                "CD_USUARIOAT, " &
                                "DS_UNIDADE, " &
                                "DS_ABREVIATURA" &
                                ")" &
                                "VALUES" &
                                "(" &
                                "1, " &
                                Codigo_Usuario & ", " &
                                Codigo_Usuario & ", " &
                                "'UNIDADE', " &
                                " 'UN'" &
                                ")")
            End If


            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            With Tb
                Dim Qr As String = String.Empty
                ' State 1 is adStateOpen; a recordset that is already open must be closed before
                ' Open is called again.
                If Tb.State = 1 Then Tb.Close()
                ' Example: a code of "125" selects WHERE (CD_MATERIAL = 125). A code that is not a
                ' positive number selects code 0 instead, which gives a recordset with the table's
                ' columns and normally no row, ready for AddNew.
                If IsNumeric(txt_Codigo.Text) AndAlso CDbl(txt_Codigo.Text) > 0 Then
                    Qr = String.Format("SELECT * FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = {0})", txt_Codigo.Text)
                Else
                    Qr = "SELECT * FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = 0)"
                End If

                .ActiveConnection = CnBanco
                ' With a pessimistic lock the row being edited stays locked until Update,
                ' CancelUpdate or close, so the long field-copying section below runs while that
                ' lock is held.
                .Open(Qr, CursorType:=CursorTypeEnum.adOpenDynamic, LockType:=LockTypeEnum.adLockPessimistic)

                ' Whether to insert or edit is decided by Verifica_Existe, not by the recordset's
                ' own EOF state. Only new rows get the creator CD_USUARIO; an existing row keeps
                ' its original creator, and only CD_USUARIOAT changes.
                If Not Verifica_Existe(txt_Codigo.Text, "TBL_MATERIAIS", "CD_MATERIAL", 0) Then
                    .AddNew()
                    Tb.Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' After AddNew, CD_MATERIAL holds no number yet, so a new row always gets
                ' X_SERVICO = 1. An existing row is set to 1 only when
                ' X_Controlar_Estoque_Servicos is False; otherwise its stored flag is left as it
                ' is.
                If IsNumeric(Tb.Fields("CD_MATERIAL").Value) Then
                    If Not X_Controlar_Estoque_Servicos Then
                        Tb.Fields("X_SERVICO").Value = 1
                    End If
                Else
                    Tb.Fields("X_SERVICO").Value = 1
                End If

                ' The key is written from the text box on edits as well; it is the same value the
                ' row was selected by.
                Tb.Fields("CD_MATERIAL").Value = txt_Codigo.Text
                Tb.Fields("CD_UNIDADE").Value = txt_Unidade.Text
                Tb.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                Tb.Fields("DS_MATERIAL").Value = txt_Servico.Text
                Tb.Fields("DS_MATERIAL_NF").Value = txt_Servico.Text
                Tb.Fields("CD_SUBGRUPO").Value = txt_SubGrupo.Text
                Tb.Fields("CD_LISTA_SERVICO").Value = txt_Lista_Servico.Text
                Tb.Fields("CD_TIPO_ITEM").Value = txt_Tipo.Text
                ' CDbl parses with the current culture and throws on empty or non-numeric text;
                ' the exception goes to the Catch block, which cancels the pending row. Each
                ' numeric text box used here must therefore hold a number before saving.
                Tb.Fields("AL_ISS").Value = CDbl(txt_ISS.Text)
                Tb.Fields("VL_VENDA").Value = CDbl(txt_VlVenda.Text)
                Tb.Fields("VL_MINIMO_VENDA").Value = CDbl(txt_VlVenda_Minimo.Text)
                Tb.Fields("VL_MINIMO_RETENCAO_INSS").Value = CDbl(txt_Vl_Minimo_Ret_INSS.Text)
                Tb.Fields("VL_MINIMO_RETENCAO_INSS_PF").Value = CDbl(txt_Vl_Minimo_Ret_INSS_PF.Text)
                Tb.Fields("VL_MINIMO_RETENCAO_ISS").Value = CDbl(txt_Vl_Minimo_Ret_ISS.Text)
                Tb.Fields("VL_MINIMO_RETENCAO_ISS_PF").Value = CDbl(txt_Vl_Minimo_Ret_ISS_PF.Text)
                Tb.Fields("VL_MINIMO_RETENCAO_IRRF").Value = CDbl(txt_Vl_Minimo_Ret_IRRF.Text)
                Tb.Fields("VL_MINIMO_RETENCAO_IRRF_PF").Value = CDbl(txt_Vl_Minimo_Ret_IRRF_PF.Text)
                Tb.Fields("NR_PERCENTUAL_COMISSAO").Value = CDbl(txt_PrComissao.Text)
                ' Combo boxes store their SelectedIndex, so the item order in each combo defines
                ' the stored codes, and -1 is stored when nothing is selected. Reordering items
                ' changes the meaning of data already saved.
                Tb.Fields("X_RETEM_IRRF").Value = cmb_Reter_IRRF.SelectedIndex
                Tb.Fields("X_RETEM_INSS").Value = cmb_Reter_INSS.SelectedIndex
                Tb.Fields("X_RETEM_COFINS").Value = cmb_Reter_Cofins.SelectedIndex
                Tb.Fields("X_RETEM_PIS").Value = cmb_Reter_Pis.SelectedIndex
                Tb.Fields("X_RETEM_CSSL").Value = cmb_Reter_CSSL.SelectedIndex
                Tb.Fields("X_RETEM_ISS").Value = cmb_Reter_ISS.SelectedIndex

                Tb.Fields("X_ISENTO_PIS").Value = cmb_IsentoPis.SelectedIndex
                Tb.Fields("X_ISENTO_COFINS").Value = cmb_IsentoCofins.SelectedIndex
                Tb.Fields("X_ATUALIZA_CUSTO_MATERIA_PRIMA_OS").Value = cmd_Atualiza_Custos_Materia_Prima_OS.SelectedIndex
                Tb.Fields("NR_AFRETAMENTO_CTE").Value = cmb_Afretamento.SelectedIndex
                Tb.Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                Tb.Fields("NR_PERCENTUAL_RED_ISS").Value = CDbl(txt_PrRed_ISS.Text)
                Tb.Fields("PR_IRRF").Value = CDbl(txt_IRRF.Text)
                Tb.Fields("PR_INSS").Value = CDbl(txt_INSS_Servico.Text)
                ' Only the first character of the displayed text is stored, so each item text in
                ' this combo must begin with its code.
                Tb.Fields("NR_SITTRIBUTARIA_ECF").Value = Mid((cmb_SitTributariaECF.Text), 1, 1)
                Tb.Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value = CDbl(txt_NrAliquota_Tributo_NF.Text)
                Tb.Fields("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").Value = CDbl(txt_NrAliquota_Tributo_NF_Importacao.Text)
                Tb.Fields("X_GERA_COMISSAO").Value = cmb_GeraComissao_Relatorios.SelectedIndex
                ' The barcode column is overwritten with this fixed literal on every save,
                ' including edits.
                Tb.Fields("CD_CODBARRA").Value = "SEM GTIN"

                ' Optional numeric keys follow one rule up to the next group: numeric text is
                ' stored as typed, and anything else, including blank, becomes database Null.
                If IsNumeric(txt_Conta_Gerencial_Saida.Text) Then
                    Tb.Fields("CD_CONTA_GERENCIAL_SAIDA").Value = txt_Conta_Gerencial_Saida.Text
                Else
                    Tb.Fields("CD_CONTA_GERENCIAL_SAIDA").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Centro_Custo_Venda.Text) Then
                    Tb.Fields("CD_CENTRO_CUSTO_SAIDA").Value = txt_Centro_Custo_Venda.Text
                Else
                    Tb.Fields("CD_CENTRO_CUSTO_SAIDA").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Cidade.Text) Then
                    Tb.Fields("CD_MUNICIPIO_SERVICO").Value = txt_Cidade.Text
                Else
                    Tb.Fields("CD_MUNICIPIO_SERVICO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Genero.Text) Then
                    Tb.Fields("CD_GENERO").Value = txt_Genero.Text
                Else
                    Tb.Fields("CD_GENERO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_CME_DUF.Text) Then
                    Tb.Fields("CD_CME_DUF").Value = txt_CME_DUF.Text
                Else
                    Tb.Fields("CD_CME_DUF").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_CME_FUF.Text) Then
                    Tb.Fields("CD_CME_FUF").Value = txt_CME_FUF.Text
                Else
                    Tb.Fields("CD_CME_FUF").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_ContaContabilCredito.Text) Then
                    Tb.Fields("CD_CONTA_CTB_APRAZO").Value = txt_ContaContabilCredito.Text
                Else
                    Tb.Fields("CD_CONTA_CTB_APRAZO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_ContaContabilDebito.Text) Then
                    Tb.Fields("CD_CONTA_CONTABIL_DESPESA").Value = txt_ContaContabilDebito.Text
                Else
                    Tb.Fields("CD_CONTA_CONTABIL_DESPESA").Value = System.DBNull.Value
                End If

                ' The blank test trims, but the untrimmed text is stored, so leading or trailing
                ' spaces in the identification code reach the database. The same holds for the
                ' observation and the NFS-e code below.
                If Trim(txt_CodIdentificacao.Text) <> "" Then
                    Tb.Fields("CD_IDENTIFICACAO").Value = txt_CodIdentificacao.Text
                Else
                    Tb.Fields("CD_IDENTIFICACAO").Value = System.DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    Tb.Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    Tb.Fields("DS_OBS").Value = System.DBNull.Value
                End If

                If Trim(txt_Codigo_Tributacao_NFSe.Text) <> "" Then
                    Tb.Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value = txt_Codigo_Tributacao_NFSe.Text
                Else
                    Tb.Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value = System.DBNull.Value
                End If
                ' Unlike its neighbours, this rule is always written as trimmed text, so a blank
                ' field stores an empty string rather than Null.
                Tb.Fields("DS_REGRA_OBS_IMPOSTOS_SERVICOS").Value = Trim(txt_Regra_Observacao_Servico.Text)
                ' The ISS, INSS and IRRF rule fields that follow store trimmed text, or Null when
                ' blank.
                If Trim(txt_Regra_Base_Calculo_ISS.Text) <> "" Then
                    Tb.Fields("DS_REGRA_BASE_ISS").Value = Trim(txt_Regra_Base_Calculo_ISS.Text)
                Else
                    Tb.Fields("DS_REGRA_BASE_ISS").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_ISS.Text) <> "" Then
                    Tb.Fields("DS_REGRA_VALOR_ISS").Value = Trim(txt_Regra_Valor_ISS.Text)
                Else
                    Tb.Fields("DS_REGRA_VALOR_ISS").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Base_Calculo_INSS.Text) <> "" Then
                    Tb.Fields("DS_REGRA_BASE_INSS").Value = Trim(txt_Regra_Base_Calculo_INSS.Text)
                Else
                    Tb.Fields("DS_REGRA_BASE_INSS").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_INSS.Text) <> "" Then
                    Tb.Fields("DS_REGRA_VALOR_INSS").Value = Trim(txt_Regra_Valor_INSS.Text)
                Else
                    Tb.Fields("DS_REGRA_VALOR_INSS").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Base_Calculo_IRRF.Text) <> "" Then
                    Tb.Fields("DS_REGRA_BASE_IRRF").Value = Trim(txt_Regra_Base_Calculo_IRRF.Text)
                Else
                    Tb.Fields("DS_REGRA_BASE_IRRF").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_IRRF.Text) <> "" Then
                    Tb.Fields("DS_REGRA_VALOR_IRRF").Value = Trim(txt_Regra_Valor_IRRF.Text)
                Else
                    Tb.Fields("DS_REGRA_VALOR_IRRF").Value = System.DBNull.Value
                End If

                If Trim(txt_Filiais.Text) <> "" Then
                    Tb.Fields("CD_FILIAL_MATERIAL").Value = CStr(txt_Filiais.Text)
                Else
                    Tb.Fields("CD_FILIAL_MATERIAL").Value = System.DBNull.Value
                End If

                If Trim(txt_NBS.Text) <> "" Then
                    Tb.Fields("CD_NBS").Value = CStr(txt_NBS.Text)
                Else
                    Tb.Fields("CD_NBS").Value = System.DBNull.Value
                End If

                ' These retained-tax rules are checked trimmed but stored as typed, untrimmed; the
                ' CSLL rules after them are stored trimmed.
                If Trim(txt_Regra_Valor_Pis_Retido.Text) <> "" Then
                    Tb.Fields("DS_REGRA_VALOR_PIS_RETIDO").Value = txt_Regra_Valor_Pis_Retido.Text
                Else
                    Tb.Fields("DS_REGRA_VALOR_PIS_RETIDO").Value = System.DBNull.Value
                End If
                If Trim(txt_Regra_Valor_Cofins_Retido.Text) <> "" Then
                    Tb.Fields("DS_REGRA_VALOR_COFINS_RETIDO").Value = txt_Regra_Valor_Cofins_Retido.Text
                Else
                    Tb.Fields("DS_REGRA_VALOR_COFINS_RETIDO").Value = System.DBNull.Value
                End If
                If Trim(txt_Regra_Valor_ISS_Retido.Text) <> "" Then
                    Tb.Fields("DS_REGRA_VALOR_ISS_RETIDO").Value = txt_Regra_Valor_ISS_Retido.Text
                Else
                    Tb.Fields("DS_REGRA_VALOR_ISS_RETIDO").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_IRRF_Retido.Text) <> "" Then
                    Tb.Fields("DS_REGRA_VALOR_IRRF_RETIDO").Value = txt_Regra_Valor_IRRF_Retido.Text
                Else
                    Tb.Fields("DS_REGRA_VALOR_IRRF_RETIDO").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_INSS_Retido.Text) <> "" Then
                    Tb.Fields("DS_REGRA_VALOR_INSS_RETIDO").Value = txt_Regra_Valor_INSS_Retido.Text
                Else
                    Tb.Fields("DS_REGRA_VALOR_INSS_RETIDO").Value = System.DBNull.Value
                End If


                If Trim(txt_Regra_Base_Calculo_CSLL.Text) <> "" Then
                    Tb.Fields("DS_REGRA_BASE_CALCULO_CSLL").Value = Trim(txt_Regra_Base_Calculo_CSLL.Text)
                Else
                    Tb.Fields("DS_REGRA_BASE_CALCULO_CSLL").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_CSLL.Text) <> "" Then
                    Tb.Fields("DS_REGRA_VALOR_CSLL").Value = Trim(txt_Regra_Valor_CSLL.Text)
                Else
                    Tb.Fields("DS_REGRA_VALOR_CSLL").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_CSLL_Retido.Text) <> "" Then
                    Tb.Fields("DS_REGRA_VALOR_CSLL_RETIDO").Value = Trim(txt_Regra_Valor_CSLL_Retido.Text)
                Else
                    Tb.Fields("DS_REGRA_VALOR_CSLL_RETIDO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Conta_Gerencial_Pis_Retido.Text) Then
                    Tb.Fields("CD_CONTA_GERENCIAL_PIS_RETIDO").Value = txt_Conta_Gerencial_Pis_Retido.Text
                Else
                    Tb.Fields("CD_CONTA_GERENCIAL_PIS_RETIDO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Conta_Gerencial_Cofins_Retido.Text) Then
                    Tb.Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO").Value = txt_Conta_Gerencial_Cofins_Retido.Text
                Else
                    Tb.Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Conta_Gerencial_Irrf_Retido.Text) Then
                    Tb.Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO").Value = txt_Conta_Gerencial_Irrf_Retido.Text
                Else
                    Tb.Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Conta_Gerencial_Inss_Retido.Text) Then
                    Tb.Fields("CD_CONTA_GERENCIAL_INSS_RETIDO").Value = txt_Conta_Gerencial_Inss_Retido.Text
                Else
                    Tb.Fields("CD_CONTA_GERENCIAL_INSS_RETIDO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Conta_Gerencial_Csll_Retido.Text) Then
                    Tb.Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO").Value = txt_Conta_Gerencial_Csll_Retido.Text
                Else
                    Tb.Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Conta_Gerencial_Iss_Retido.Text) Then
                    Tb.Fields("CD_CONTA_GERENCIAL_ISS_RETIDO").Value = txt_Conta_Gerencial_Iss_Retido.Text
                Else
                    Tb.Fields("CD_CONTA_GERENCIAL_ISS_RETIDO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Centro_Custo_Pis_Retido.Text) Then
                    Tb.Fields("CD_CENTRO_CUSTO_PIS_RETIDO").Value = txt_Centro_Custo_Pis_Retido.Text
                Else
                    Tb.Fields("CD_CENTRO_CUSTO_PIS_RETIDO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Centro_Custo_Cofins_Retido.Text) Then
                    Tb.Fields("CD_CENTRO_CUSTO_COFINS_RETIDO").Value = txt_Centro_Custo_Cofins_Retido.Text
                Else
                    Tb.Fields("CD_CENTRO_CUSTO_COFINS_RETIDO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Centro_Custo_Irrf_Retido.Text) Then
                    Tb.Fields("CD_CENTRO_CUSTO_IRRF_RETIDO").Value = txt_Centro_Custo_Irrf_Retido.Text
                Else
                    Tb.Fields("CD_CENTRO_CUSTO_IRRF_RETIDO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Centro_Custo_Inss_Retido.Text) Then
                    Tb.Fields("CD_CENTRO_CUSTO_INSS_RETIDO").Value = txt_Centro_Custo_Inss_Retido.Text
                Else
                    Tb.Fields("CD_CENTRO_CUSTO_INSS_RETIDO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Centro_Custo_Csll_Retido.Text) Then
                    Tb.Fields("CD_CENTRO_CUSTO_CSLL_RETIDO").Value = txt_Centro_Custo_Csll_Retido.Text
                Else
                    Tb.Fields("CD_CENTRO_CUSTO_CSLL_RETIDO").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Centro_Custo_Iss_Retido.Text) Then
                    Tb.Fields("CD_CENTRO_CUSTO_ISS_RETIDO").Value = txt_Centro_Custo_Iss_Retido.Text
                Else
                    Tb.Fields("CD_CENTRO_CUSTO_ISS_RETIDO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Atividade.Text) Then
                    Tb.Fields("CD_ATIVIDADE_FEDERAL").Value = txt_Atividade.Text
                Else
                    Tb.Fields("CD_ATIVIDADE_FEDERAL").Value = System.DBNull.Value
                End If

                ' Here a non-numeric entry falls back to 0 rather than Null, so this column always
                ' holds a number after a save.
                If IsNumeric(txt_Vl_Minimo_PIS_COFINS_CSLL.Text) Then
                    Tb.Fields("VL_PIS_COFINS_CSLL_RETIDO").Value = CDbl(txt_Vl_Minimo_PIS_COFINS_CSLL.Text)
                Else
                    Tb.Fields("VL_PIS_COFINS_CSLL_RETIDO").Value = 0
                End If


                Tb.Fields("X_GERA_DACON").Value = cmb_Dacon.SelectedIndex
                ' These DACON rates are parsed without an IsNumeric guard, so blank text raises an
                ' error and the row is cancelled.
                Tb.Fields("AL_PIS_DACON").Value = CDbl(txt_Dacon_AlPis.Text)
                Tb.Fields("AL_COFINS_DACON").Value = CDbl(txt_Dacon_AlCofins.Text)

                Tb.Fields("AL_PIS_DACON_ENTRADA").Value = CDbl(txt_Dacon_AlPISEntrada.Text)
                Tb.Fields("AL_COFINS_DACON_ENTRADA").Value = CDbl(txt_Dacon_AlCofinsEntrada.Text)

                If IsNumeric(txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Text) Then
                    Tb.Fields("CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA").Value = txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Text
                Else
                    Tb.Fields("CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Dacon_SitTributaria_PIS_COFINS_Saida.Text) Then
                    Tb.Fields("CD_SITTRIBUTARIA_PIS_COFINS_SAIDA").Value = txt_Dacon_SitTributaria_PIS_COFINS_Saida.Text
                Else
                    Tb.Fields("CD_SITTRIBUTARIA_PIS_COFINS_SAIDA").Value = System.DBNull.Value
                End If

                ' Index 0 is treated as no selection and stored as Null; any later item stores the
                ' first two characters of its text, so those items must begin with a two-character
                ' code.
                If cmb_Dacon_Tipo_Apuracao.SelectedIndex > 0 Then
                    Tb.Fields("CD_TIPO_APURACAO_DACON").Value = Mid(cmb_Dacon_Tipo_Apuracao.Text, 1, 2)
                Else
                    Tb.Fields("CD_TIPO_APURACAO_DACON").Value = System.DBNull.Value
                End If

                If Trim(txt_Dacon_Tipo_Credito_PisCofins.Text) <> "" Then
                    Tb.Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value = txt_Dacon_Tipo_Credito_PisCofins.Text
                Else
                    Tb.Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value = System.DBNull.Value
                End If

                If Trim(txt_Dacon_Tipo_Debito_PisCofins.Text) <> "" Then
                    Tb.Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value = txt_Dacon_Tipo_Debito_PisCofins.Text
                Else
                    Tb.Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value = System.DBNull.Value
                End If

                If Trim(txt_Dacon_Codigo_Produto.Text) <> "" Then
                    Tb.Fields("CD_MATERIAL_DACON").Value = txt_Dacon_Codigo_Produto.Text
                Else
                    Tb.Fields("CD_MATERIAL_DACON").Value = System.DBNull.Value
                End If

                ' A blank reference falls back to the material code; for example, with code 125
                ' and no reference, CD_REFERENCIA becomes "125".
                If Trim(txt_NrReferencia.Text) <> "" Then
                    Tb.Fields("CD_REFERENCIA").Value = txt_NrReferencia.Text
                Else
                    Tb.Fields("CD_REFERENCIA").Value = txt_Codigo.Text
                End If

                ' The update time comes from Busca_DataHora_Servidor rather than the local clock.
                Tb.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Each hash is built from the value just written to its matching column. Rate and
                ' price are hashed from CStr(CDbl(...)), so under a comma-decimal culture "10,50"
                ' and "10,5" both hash as "10,5", the same form as the stored number. The ECF hash
                ' uses the same first character stored above.
                Tb.Fields("DS_MD5_CD_MATERIAL").Value = Get_MD5_Texto(txt_Codigo.Text)
                Tb.Fields("DS_MD5_DS_MATERIAL").Value = Get_MD5_Texto(txt_Servico.Text)
                Tb.Fields("DS_MD5_AL_ISS").Value = Get_MD5_Texto(CStr(CDbl(txt_ISS.Text)))
                Tb.Fields("DS_MD5_VL_VENDA").Value = Get_MD5_Texto(CStr(CDbl(txt_VlVenda.Text)))
                Tb.Fields("DS_MD5_NR_SITTRIBUTARIA_ECF").Value = Get_MD5_Texto(Mid((cmb_SitTributariaECF.Text), 1, 1))
                Tb.Fields("X_CALCULA_METRO_CUBICO").Value = cmb_Calcular_Metros_Cubicos.SelectedIndex
                Tb.Fields("X_CALCULA_METRO_QUADRADO").Value = cmb_Calcular_Metros_Quadrados.SelectedIndex
                Tb.Fields("X_CALCULA_METRO_LINEAR").Value = cmb_Calcular_Metros_Lineares.SelectedIndex
                Tb.Fields("X_VALOR_ISS_RETIDO").Value = cmbValorIssRetido.SelectedIndex
                Tb.Fields("NR_TIPO_MOVIMENTACAO_BENS").Value = cmbTipoMovimentacaoBens.SelectedIndex
                Tb.Fields("NR_CATEGORIA_SERVICO").Value = cmbCategoriaServico.SelectedIndex
                Tb.Fields("NR_TIPO_OBJETO").Value = cmbTipoObjeto.SelectedIndex

                Tb.Fields("NR_PERCENTUAL_COMPRA_GOVERNAMENTAL").Value = CDbl(txt_PrReducao_Compra_Governamental.Text)
                Tb.Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value = CDbl(txt_PrAliquota_Imposto_Seletivo.Text)

                ' Commits the row, as an insert after AddNew or as an edit otherwise; a failure
                ' here is handled by the Catch block like any other.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A non-empty frm_Detalhamento means this form was opened on behalf of another form.
            ' The saved code is copied into that form's txt_Servico; a name that matches no Case
            ' copies nothing, and the form still closes.
            If Not frm_Detalhamento = "" Then
                Select Case frm_Detalhamento
                    Case "frm_Notas_Faturamento_Servicos" : frm_Notas_Faturamento_Servicos.txt_Servico.Text = txt_Codigo.Text
                    Case "frm_Requisicao_Servicos" : frm_Requisicao_Servicos.txt_Servico.Text = txt_Codigo.Text
                    Case "frm_Orcamentos_Servicos" : frm_Orcamentos_Servicos.txt_Servico.Text = txt_Codigo.Text
                    Case "frm_Ordem_Servico_Servicos" : frm_Ordem_Servico_Servicos.txt_Servico.Text = txt_Codigo.Text
                End Select
                ' Codigo_Pesquisado is set to the saved code and txt_DescCampo is cleared before
                ' Localizar is called; the status is not reset to "Pronto." on this path.
                Codigo_Pesquisado = txt_Codigo.Text : txt_DescCampo = "" : Call Localizar()
                Me.Close()
                ' Exit Sub inside Try still runs Finally, so the recordset is closed after the
                ' form has closed.
                Exit Sub
            End If

            ' When editing on its own, the form stays open and Localizar is called with
            ' Codigo_Pesquisado set to the code just saved.
            Codigo_Pesquisado = txt_Codigo.Text : Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' A pending edit is cancelled only when the recordset is open and on a row. A row
            ' added by AddNew counts as current, while errors raised before Open leave the
            ' recordset closed and skip the cancel.
            If Tb.State = 1 AndAlso Not Tb.BOF AndAlso Not Tb.EOF Then Tb.CancelUpdate()
            ' The error text is tagged with the method name from reflection and reported with this
            ' form's name through Trata_Erros.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Runs on every exit path, including the early returns during validation, when the
            ' recordset was never opened.
            Fechar_Recordset(Tb)
        End Try
    End Sub

End Class
