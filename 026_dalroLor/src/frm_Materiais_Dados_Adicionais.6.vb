' Loads one material's additional data from the view SEL_MATERIAIS_DADOS_ADICIONAIS into this
' form's text boxes, labels and combo boxes, and reports progress on the main form's status bar.
' Localizar takes its key from the shared field Codigo_Pesquisado, so that field must be set
' before the call, and the method resets it to 0 afterwards. Results go through the form-level ADO
' recordset Tb_DadosAdicionais, which this method closes, reopens and leaves open. Only the first
' row is copied, column by column, into its control. Any exception goes to Trata_Erros together
' with the method name.
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Entities


Imports Newtonsoft.Json

Imports System

Imports Microsoft.VisualBasic
Partial Public Class frm_Materiais_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches for the material in Codigo_Pesquisado and fills the form from the first row
    ''' returned. With no row, it shows only the code and description held in Cod_Material and
    ''' Desc_Entidade. Loading_Inicia and Loading_Fim bracket the work, and Loading_Fim is called on
    ''' both the empty path and the normal path.
    ''' </summary>
    Private Sub Localizar()
        Try

            Call Type_Cast(Me)

            ' DoEvents runs right after the status text changes so the main form repaints the
            ' message before the database call blocks the UI thread.
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            ' Paired with Loading_Fim(False) in the no-record branch and again after the With
            ' block.
            Call Loading_Inicia(False)

            With Tb_DadosAdicionais

                Dim SQL As String = ""

                ' In ADO, a State of 1 means the recordset is open, and calling Open on an open
                ' recordset raises an error. Closing it first lets repeated searches reuse the
                ' same Tb_DadosAdicionais object.
                If .State = 1 Then .Close()

                ' The key's value is placed straight into the SQL text. For example,
                ' Codigo_Pesquisado = 1500 gives "SELECT * FROM DBO.SEL_MATERIAIS_DADOS_ADICIONAIS
                ' WHERE (CD_MATERIAL = 1500)".
                SQL = "SELECT * FROM DBO.SEL_MATERIAIS_DADOS_ADICIONAIS WHERE (CD_MATERIAL = " & Codigo_Pesquisado & ")"

                ' Opens with a dynamic cursor and pessimistic locking, using the connection
                ' already set on the recordset. The recordset is not closed at the end of this
                ' method, so it stays open with these settings after Localizar returns.
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' The search key is consumed here. A later call must set Codigo_Pesquisado again;
                ' otherwise the query runs with CD_MATERIAL = 0.
                Codigo_Pesquisado = 0

                SQL = String.Empty

                ' With no record, only the code and description passed in through Cod_Material and
                ' Desc_Entidade are shown before exiting. This path skips Controla_Botoes(4) and
                ' the final "Pronto." status.
                If .RecordCount <= 0 Then

                    ' Ends the loading indicator before the early Exit Sub, which skips the
                    ' Loading_Fim call after the With block.
                    Call Loading_Fim(False)

                    ' Both values come from form fields set outside this method, not from the
                    ' recordset, because the recordset has no row to read.
                    Me.lbl_Cod.Text = Cod_Material
                    Me.lbl_Material.Text = Desc_Entidade

                    ' Formata_Campos is called only on this empty path within Localizar.
                    Call Formata_Campos()

                    Exit Sub

                End If

                ' Every value from here on comes from the current row, which is the first row
                ' returned, since the code never moves the cursor.
                If IsNumeric(.Fields("CD_MATERIAL").Value) = True Then Me.lbl_Cod.Text = .Fields("CD_MATERIAL").Value

                ' Each limit field is copied only when its value is numeric. A null or non-numeric
                ' value leaves the text box as it was, and this method does not clear it first, so
                ' text from an earlier load can remain.
                If IsNumeric(.Fields("NR_LIMITE_VENDA_PJ").Value) = True Then Me.txt_LimitePJ.Text = .Fields("NR_LIMITE_VENDA_PJ").Value

                If IsNumeric(.Fields("NR_LIMITE_VENDA_PF").Value) = True Then Me.txt_LimitePF.Text = .Fields("NR_LIMITE_VENDA_PF").Value

                If IsNumeric(.Fields("NR_LIMITE_VENDA_PJ_SEM_LICENCA").Value) = True Then Me.txt_LimitePJ_Sem_Licenca.Text = .Fields("NR_LIMITE_VENDA_PJ_SEM_LICENCA").Value

                If IsNumeric(.Fields("NR_LIMITE_VENDA_PF_SEM_LICENCA").Value) = True Then Me.txt_LimitePF_Sem_Licenca.Text = .Fields("NR_LIMITE_VENDA_PF_SEM_LICENCA").Value

                If IsNumeric(.Fields("NR_LIMITE_VENDA_PJ_EXERCITO").Value) = True Then Me.txtLimitePJExercito.Text = .Fields("NR_LIMITE_VENDA_PJ_EXERCITO").Value

                If IsNumeric(.Fields("NR_LIMITE_VENDA_PF_EXERCITO").Value) = True Then Me.txtLimitePFExercito.Text = .Fields("NR_LIMITE_VENDA_PF_EXERCITO").Value

                If IsNumeric(.Fields("NR_LIMITE_VENDA_PJ_SEM_LICENCA_EXERCITO").Value) = True Then Me.txtLimitePJSemLicencaExercito.Text = .Fields("NR_LIMITE_VENDA_PJ_SEM_LICENCA_EXERCITO").Value

                If IsNumeric(.Fields("NR_LIMITE_VENDA_PF_SEM_LICENCA_EXERCITO").Value) = True Then Me.txtLimitePFSemLicencaExercito.Text = .Fields("NR_LIMITE_VENDA_PF_SEM_LICENCA_EXERCITO").Value

                ' Same guard as the limits: a non-numeric value leaves the minimum margin and ANP
                ' specific mass boxes unchanged.
                If IsNumeric(.Fields("VL_MARGEM_MINIMA").Value) = True Then Me.txt_VlMargem_Minima.Text = .Fields("VL_MARGEM_MINIMA").Value

                If IsNumeric(.Fields("NR_MASSA_ANP").Value) = True Then Me.txt_NrMassa_Especifica_ANP.Text = .Fields("NR_MASSA_ANP").Value

                ' IsDate filters out nulls and non-dates. Assigning the value to Text converts it
                ' to a string in the current culture's date format.
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' The ANP code and description are checked only for null, not for being numeric,
                ' so any non-null content is shown as stored.
                If IsDBNull(.Fields("CD_MATERIAL_ANP").Value) = False Then Me.txt_Codigo_ANP.Text = .Fields("CD_MATERIAL_ANP").Value

                If IsDBNull(.Fields("DS_MATERIAL_ANP").Value) = False Then Me.txtDescricaoANP.Text = .Fields("DS_MATERIAL_ANP").Value

                ' The three gas percentages and the starting value follow the "numeric or leave
                ' unchanged" pattern, with no default.
                If IsNumeric(.Fields("PR_GLP_DERIVADO_PETROLEO").Value) = True Then Me.txtPercentualGLPDerivadoPetroleo.Text = .Fields("PR_GLP_DERIVADO_PETROLEO").Value

                If IsNumeric(.Fields("PR_GAS_NATURAL_NACIONAL").Value) = True Then Me.txtPercentualGasNaturalNacional.Text = .Fields("PR_GAS_NATURAL_NACIONAL").Value

                If IsNumeric(.Fields("PR_GAS_NATURAL_IMPORTADO").Value) = True Then Me.txtPercentualGasNaturalImportado.Text = .Fields("PR_GAS_NATURAL_IMPORTADO").Value

                If IsNumeric(.Fields("VL_PARTIDA").Value) = True Then Me.txtValorPartida.Text = .Fields("VL_PARTIDA").Value

                ' From here the pattern changes: a non-numeric or null value writes 0 instead of
                ' leaving the old text, so these boxes always end up with a value. The integer 0
                ' is implicitly converted to the string "0".
                If IsNumeric(.Fields("PR_BIOCOMBUSTIVEL").Value) = True Then Me.txt_PercentualBiodiesel.Text = .Fields("PR_BIOCOMBUSTIVEL").Value Else Me.txt_PercentualBiodiesel.Text = 0

                If IsNumeric(.Fields("PR_DIESEL_A").Value) = True Then Me.txt_PercentualDieselA.Text = .Fields("PR_DIESEL_A").Value Else Me.txt_PercentualDieselA.Text = 0

                If IsNumeric(.Fields("CD_ORIGEM_COMBUSTIVEL").Value) = True Then Me.txt_IndicadorOrigem.Text = .Fields("CD_ORIGEM_COMBUSTIVEL").Value Else Me.txt_IndicadorOrigem.Text = 0

                ' A null indicator selects index 0.
                If IsDBNull(.Fields("X_INDICADOR_IMPORTACAO").Value) = False Then
                    ' The stored number is used directly as the combo index. It must be a valid
                    ' item position, because an out-of-range SelectedIndex throws and control goes
                    ' to the Catch, leaving later fields unloaded.
                    Me.cmb_IndicadorImportacao.SelectedIndex = Convert.ToInt32(.Fields("X_INDICADOR_IMPORTACAO").Value)
                Else
                    Me.cmb_IndicadorImportacao.SelectedIndex = 0
                End If

                ' A non-numeric or null code selects index 0. A numeric code is translated by the
                ' Select Case below into a combo position.
                If IsNumeric(.Fields("NR_UF_ORIGEM").Value) = True Then

                    ' Each numeric code maps to one fixed combo position. For example, 43 selects
                    ' index 21 and 35 selects index 25. A numeric code not listed matches no Case,
                    ' so the combo keeps whatever selection it had.
                    Select Case .Fields("NR_UF_ORIGEM").Value
                        Case 12 : Me.cmb_UfOrigem.SelectedIndex = 1 ' (1,'AC','12'),
                        Case 27 : Me.cmb_UfOrigem.SelectedIndex = 2 ' (2,'AL','27'),
                        Case 16 : Me.cmb_UfOrigem.SelectedIndex = 3 ' (3,'AP','16'),
                        Case 13 : Me.cmb_UfOrigem.SelectedIndex = 4 ' (4,'AM','13'),
                        Case 29 : Me.cmb_UfOrigem.SelectedIndex = 5 ' (5,'BA','29'),
                        Case 23 : Me.cmb_UfOrigem.SelectedIndex = 6 ' (6,'CE','23'),
                        Case 53 : Me.cmb_UfOrigem.SelectedIndex = 7 ' (7,'DF','53'),
                        Case 32 : Me.cmb_UfOrigem.SelectedIndex = 8 ' (8,'ES','32'),
                        Case 52 : Me.cmb_UfOrigem.SelectedIndex = 9 ' (9,'GO','52'),
                        Case 21 : Me.cmb_UfOrigem.SelectedIndex = 10 ' (10,'MA','21'),
                        Case 51 : Me.cmb_UfOrigem.SelectedIndex = 11 ' (11,'MT','51'),
                        Case 50 : Me.cmb_UfOrigem.SelectedIndex = 12 ' (12,'MS','50'),
                        Case 31 : Me.cmb_UfOrigem.SelectedIndex = 13 ' (13,'MG','31'),
                        Case 15 : Me.cmb_UfOrigem.SelectedIndex = 14 ' (14,'PA','15'),
                        Case 25 : Me.cmb_UfOrigem.SelectedIndex = 15 ' (15,'PB','25'),
                        Case 41 : Me.cmb_UfOrigem.SelectedIndex = 16 ' (16,'PR','41'),
                        Case 26 : Me.cmb_UfOrigem.SelectedIndex = 17 ' (17,'PE','26'),
                        Case 22 : Me.cmb_UfOrigem.SelectedIndex = 18 ' (18,'PI','22'),
                        Case 33 : Me.cmb_UfOrigem.SelectedIndex = 19 ' (19,'RJ','33'),
                        Case 24 : Me.cmb_UfOrigem.SelectedIndex = 20 ' (20,'RN','24'),
                        Case 43 : Me.cmb_UfOrigem.SelectedIndex = 21 ' (21,'RS','43'),
                        Case 11 : Me.cmb_UfOrigem.SelectedIndex = 22 ' (22,'RO','11'),
                        Case 14 : Me.cmb_UfOrigem.SelectedIndex = 23 ' (23,'RR','14'),
                        Case 42 : Me.cmb_UfOrigem.SelectedIndex = 24 ' (24,'SC','42'),
                        Case 35 : Me.cmb_UfOrigem.SelectedIndex = 25 ' (25,'SP','35'),
                        Case 28 : Me.cmb_UfOrigem.SelectedIndex = 26 ' (26,'SE','28')
                        Case 17 : Me.cmb_UfOrigem.SelectedIndex = 27 ' (27,'TO','17')

                    End Select

                Else
                    Me.cmb_UfOrigem.SelectedIndex = 0
                End If

                ' The origin-state percentage and the ICMS, transfer and deferral values below all
                ' default to 0 when not numeric, like the block that starts with the biodiesel
                ' percentage.
                If IsNumeric(.Fields("PR_ORIGINARIO_UF").Value) = True Then
                    Me.txt_PercentualOriginarioUF.Text = .Fields("PR_ORIGINARIO_UF").Value
                Else
                    Me.txt_PercentualOriginarioUF.Text = 0
                End If

                If IsNumeric(.Fields("VL_ICMS_RETIDO_ANTERIORMENTE").Value) = True Then
                    Me.txt_ValorIcmsRetidoAnteriormente.Text = .Fields("VL_ICMS_RETIDO_ANTERIORMENTE").Value
                Else
                    Me.txt_ValorIcmsRetidoAnteriormente.Text = 0
                End If

                If IsNumeric(.Fields("VL_ICMS_SUJEITO_RETENCAO").Value) = True Then
                    Me.txt_ValorICMSSujeitoRetencao.Text = .Fields("VL_ICMS_SUJEITO_RETENCAO").Value
                Else
                    Me.txt_ValorICMSSujeitoRetencao.Text = 0
                End If

                If IsNumeric(.Fields("VL_ICMS_DIFERIDO").Value) = True Then
                    Me.txt_ValorICMSDiferido.Text = .Fields("VL_ICMS_DIFERIDO").Value
                Else
                    Me.txt_ValorICMSDiferido.Text = 0
                End If

                If IsNumeric(.Fields("VL_ICMS_PROPRIO").Value) = True Then
                    Me.txt_ValorICMSProprio.Text = .Fields("VL_ICMS_PROPRIO").Value
                Else
                    Me.txt_ValorICMSProprio.Text = 0
                End If

                If IsNumeric(.Fields("VL_TANSFERENCIA_MONO_DIV").Value) = True Then
                    Me.txt_ValorTransferenciaMonoDiv.Text = .Fields("VL_TANSFERENCIA_MONO_DIV").Value
                Else
                    Me.txt_ValorTransferenciaMonoDiv.Text = 0
                End If

                If IsNumeric(.Fields("VL_TANSFERENCIA_MONO_MULT").Value) = True Then
                    Me.txt_ValorTransferenciaMonoMult.Text = .Fields("VL_TANSFERENCIA_MONO_MULT").Value
                Else
                    Me.txt_ValorTransferenciaMonoMult.Text = 0
                End If

                If IsNumeric(.Fields("PR_DIFERIMENTO").Value) = True Then
                    Me.txt_PercentualDiferimento.Text = .Fields("PR_DIFERIMENTO").Value
                Else
                    Me.txt_PercentualDiferimento.Text = 0
                End If

                ' These three IBS/CBS fields read through Tb_DadosAdicionais by name, which is the
                ' same object the With block refers to. A non-numeric value leaves the box
                ' unchanged, with no 0 default.
                If IsNumeric(.Fields("NR_REM_IBS").Value) = True Then Me.txtRemIbs.Text = Tb_DadosAdicionais.Fields("NR_REM_IBS").Value

                If IsNumeric(.Fields("NR_REM_CBS").Value) = True Then Me.txtRemCbs.Text = Tb_DadosAdicionais.Fields("NR_REM_CBS").Value

                If IsNumeric(.Fields("NR_IBS_SUJEITO_RETENCAO").Value) = True Then Me.txtIbsSujeitoRetencao.Text = Tb_DadosAdicionais.Fields("NR_IBS_SUJEITO_RETENCAO").Value


                ' The ANP unit and the packaging counts (aba, costura, folha, faixa, sanfona,
                ' ziper) are copied whenever they are not null, with no numeric check.
                If IsDBNull(.Fields("NR_UNIDADE_ANP").Value) = False Then Me.txt_Unidade_ANP.Text = .Fields("NR_UNIDADE_ANP").Value

                If IsDBNull(.Fields("NR_ABA").Value) = False Then Me.txt_NrAba.Text = .Fields("NR_ABA").Value

                If IsDBNull(.Fields("NR_COSTURA").Value) = False Then Me.txt_NrCostura.Text = .Fields("NR_COSTURA").Value

                If IsDBNull(.Fields("NR_FOLHA").Value) = False Then Me.txt_NrFolha.Text = .Fields("NR_FOLHA").Value

                If IsDBNull(.Fields("NR_FAIXA").Value) = False Then Me.txt_NrFaixa.Text = .Fields("NR_FAIXA").Value

                If IsDBNull(.Fields("NR_SANFONA").Value) = False Then Me.txt_NrSanfona.Text = .Fields("NR_SANFONA").Value

                If IsDBNull(.Fields("NR_ZIPER").Value) = False Then Me.txt_NrZiper.Text = .Fields("NR_ZIPER").Value

                ' The free-text fields (observation, model, motor, cacamba) are copied when not
                ' null. A null leaves the previous text in place.
                If IsDBNull(.Fields("DS_OBS").Value) = False Then Me.txt_OBS.Text = .Fields("DS_OBS").Value

                If IsDBNull(.Fields("DS_MODELO").Value) = False Then Me.txt_Modelo.Text = .Fields("DS_MODELO").Value

                If IsDBNull(.Fields("DS_MOTOR").Value) = False Then Me.txt_Motor.Text = .Fields("DS_MOTOR").Value

                If IsDBNull(.Fields("DS_CACAMBA").Value) = False Then Me.txt_Cacamba.Text = .Fields("DS_CACAMBA").Value

                ' These two flags have no null guard. Convert.ToInt32 throws on DBNull, and an
                ' out-of-range index also throws, so the code relies on each column holding a
                ' valid combo position, such as 0 or 1.
                Me.cmb_Informa_Modelo_Pedido_Web.SelectedIndex = Convert.ToInt32(.Fields("X_USA_MODELO_PEDIDO_WEB").Value)
                Me.cmb_Informa_Comando_Pedido_Web.SelectedIndex = Convert.ToInt32(.Fields("X_USA_COMANDO_PEDIDO_WEB").Value)
                ' Only the first 5 characters of the stored value are matched. FindString returns
                ' the first item that begins with that prefix, ignoring case. For example,
                ' "ABCDEFGH" searches for "ABCDE". When no item matches, FindString returns -1,
                ' which clears the selection. A null value selects index 0.
                If IsDBNull(.Fields("CD_MATERIAL_INFORMANTE_ANP").Value) = False Then Me.cmb_Material_Informante_ANP.SelectedIndex = Me.cmb_Material_Informante_ANP.FindString(Mid(.Fields("CD_MATERIAL_INFORMANTE_ANP").Value, 1, 5)) Else Me.cmb_Material_Informante_ANP.SelectedIndex = 0

                ' Same approach as the line above, but matching the first 3 characters. Mid
                ' returns the whole string when it is shorter than the requested length.
                If IsDBNull(.Fields("DS_MATERIAL_SEF_ANP").Value) = False Then Me.cmb_Material_SEF_ANP.SelectedIndex = Me.cmb_Material_SEF_ANP.FindString(Mid(.Fields("DS_MATERIAL_SEF_ANP").Value, 1, 3)) Else Me.cmb_Material_SEF_ANP.SelectedIndex = 0

                ' The fourteen description fields are copied when not null, each into the text box
                ' with the matching ordinal.
                If IsDBNull(.Fields("DS_DESCRICAO_UM").Value) = False Then Me.txt_descricao_um.Text = .Fields("DS_DESCRICAO_UM").Value
                If IsDBNull(.Fields("DS_DESCRICAO_DOIS").Value) = False Then Me.txt_descricao_dois.Text = .Fields("DS_DESCRICAO_DOIS").Value
                If IsDBNull(.Fields("DS_DESCRICAO_TRES").Value) = False Then Me.txt_descricao_tres.Text = .Fields("DS_DESCRICAO_TRES").Value
                If IsDBNull(.Fields("DS_DESCRICAO_QUATRO").Value) = False Then Me.txt_descricao_quatro.Text = .Fields("DS_DESCRICAO_QUATRO").Value
                If IsDBNull(.Fields("DS_DESCRICAO_CINCO").Value) = False Then Me.txt_descricao_cinco.Text = .Fields("DS_DESCRICAO_CINCO").Value
                If IsDBNull(.Fields("DS_DESCRICAO_SEIS").Value) = False Then Me.txt_descricao_seis.Text = .Fields("DS_DESCRICAO_SEIS").Value
                If IsDBNull(.Fields("DS_DESCRICAO_SETE").Value) = False Then Me.txt_descricao_sete.Text = .Fields("DS_DESCRICAO_SETE").Value
                If IsDBNull(.Fields("DS_DESCRICAO_OITO").Value) = False Then Me.txt_descricao_oito.Text = .Fields("DS_DESCRICAO_OITO").Value
                If IsDBNull(.Fields("DS_DESCRICAO_NOVE").Value) = False Then Me.txt_descricao_nove.Text = .Fields("DS_DESCRICAO_NOVE").Value
                If IsDBNull(.Fields("DS_DESCRICAO_DEZ").Value) = False Then Me.txt_descricao_dez.Text = .Fields("DS_DESCRICAO_DEZ").Value
                If IsDBNull(.Fields("DS_DESCRICAO_ONZE").Value) = False Then Me.txt_descricao_onze.Text = .Fields("DS_DESCRICAO_ONZE").Value
                If IsDBNull(.Fields("DS_DESCRICAO_DOZE").Value) = False Then Me.txt_descricao_doze.Text = .Fields("DS_DESCRICAO_DOZE").Value
                If IsDBNull(.Fields("DS_DESCRICAO_TREZE").Value) = False Then Me.txt_descricao_treze.Text = .Fields("DS_DESCRICAO_TREZE").Value
                If IsDBNull(.Fields("DS_DESCRICAO_QUATORZE").Value) = False Then Me.txt_descricao_quatorze.Text = .Fields("DS_DESCRICAO_QUATORZE").Value

                ' The fourteen weight columns are assigned with no null check. Converting DBNull
                ' to a String throws, so each column is expected to hold a value. A null would
                ' send control to the Catch and stop the load partway.
                Me.txt_NrPeso_um.Text = .Fields("NR_PESO_UM").Value
                Me.txt_NrPeso_Dois.Text = .Fields("NR_PESO_DOIS").Value
                Me.txt_NrPeso_Tres.Text = .Fields("NR_PESO_TRES").Value
                Me.txt_NrPeso_Quatro.Text = .Fields("NR_PESO_QUATRO").Value
                Me.txt_NrPeso_Cinco.Text = .Fields("NR_PESO_CINCO").Value
                Me.txt_NrPeso_Seis.Text = .Fields("NR_PESO_SEIS").Value
                Me.txt_NrPeso_Sete.Text = .Fields("NR_PESO_SETE").Value
                Me.txt_NrPeso_Oito.Text = .Fields("NR_PESO_OITO").Value
                Me.txt_NrPeso_Nove.Text = .Fields("NR_PESO_NOVE").Value
                Me.txt_NrPeso_Dez.Text = .Fields("NR_PESO_DEZ").Value
                Me.txt_NrPeso_Onze.Text = .Fields("NR_PESO_ONZE").Value
                Me.txt_NrPeso_Doze.Text = .Fields("NR_PESO_DOZE").Value
                Me.txt_NrPeso_Treze.Text = .Fields("NR_PESO_TREZE").Value
                Me.txt_NrPeso_Quatorze.Text = .Fields("NR_PESO_QUATORZE").Value

                ' Like the weights, the fourteen quantity columns are assigned unguarded and must
                ' be non-null for the load to finish.
                Me.txt_NrQuantidade_Um.Text = .Fields("NR_QUANTIDADE_UM").Value
                Me.txt_NrQuantidade_Dois.Text = .Fields("NR_QUANTIDADE_DOIS").Value
                Me.txt_NrQuantidade_Tres.Text = .Fields("NR_QUANTIDADE_TRES").Value
                Me.txt_NrQuantidade_Quatro.Text = .Fields("NR_QUANTIDADE_QUATRO").Value
                Me.txt_NrQuantidade_Cinco.Text = .Fields("NR_QUANTIDADE_CINCO").Value
                Me.txt_NrQuantidade_Seis.Text = .Fields("NR_QUANTIDADE_SEIS").Value
                Me.txt_NrQuantidade_Sete.Text = .Fields("NR_QUANTIDADE_SETE").Value
                Me.txt_NrQuantidade_Oito.Text = .Fields("NR_QUANTIDADE_OITO").Value
                Me.txt_NrQuantidade_Nove.Text = .Fields("NR_QUANTIDADE_NOVE").Value
                Me.txt_NrQuantidade_Dez.Text = .Fields("NR_QUANTIDADE_DEZ").Value
                Me.txt_NrQuantidade_Onze.Text = .Fields("NR_QUANTIDADE_ONZE").Value
                Me.txt_NrQuantidade_Doze.Text = .Fields("NR_QUANTIDADE_DOZE").Value
                Me.txt_NrQuantidade_Treze.Text = .Fields("NR_QUANTIDADE_TREZE").Value
                Me.txt_NrQuantidade_Quatorze.Text = .Fields("NR_QUANTIDADE_QUATORZE").Value

                ' The observation fields for each weight are null-guarded, unlike the weights
                ' themselves.
                If IsDBNull(.Fields("DS_OBS_PESO_UM").Value) = False Then Me.txt_ObsPeso_Um.Text = .Fields("DS_OBS_PESO_UM").Value
                If IsDBNull(.Fields("DS_OBS_PESO_DOIS").Value) = False Then Me.txt_ObsPeso_Dois.Text = .Fields("DS_OBS_PESO_DOIS").Value
                If IsDBNull(.Fields("DS_OBS_PESO_TRES").Value) = False Then Me.txt_ObsPeso_Tres.Text = .Fields("DS_OBS_PESO_TRES").Value
                If IsDBNull(.Fields("DS_OBS_PESO_QUATRO").Value) = False Then Me.txt_ObsPeso_Quatro.Text = .Fields("DS_OBS_PESO_QUATRO").Value
                If IsDBNull(.Fields("DS_OBS_PESO_CINCO").Value) = False Then Me.txt_ObsPeso_Cinco.Text = .Fields("DS_OBS_PESO_CINCO").Value
                If IsDBNull(.Fields("DS_OBS_PESO_SEIS").Value) = False Then Me.txt_ObsPeso_Seis.Text = .Fields("DS_OBS_PESO_SEIS").Value
                If IsDBNull(.Fields("DS_OBS_PESO_SETE").Value) = False Then Me.txt_ObsPeso_Sete.Text = .Fields("DS_OBS_PESO_SETE").Value
                If IsDBNull(.Fields("DS_OBS_PESO_OITO").Value) = False Then Me.txt_ObsPeso_Oito.Text = .Fields("DS_OBS_PESO_OITO").Value
                If IsDBNull(.Fields("DS_OBS_PESO_NOVE").Value) = False Then Me.txt_ObsPeso_Nove.Text = .Fields("DS_OBS_PESO_NOVE").Value
                If IsDBNull(.Fields("DS_OBS_PESO_DEZ").Value) = False Then Me.txt_ObsPeso_Dez.Text = .Fields("DS_OBS_PESO_DEZ").Value
                If IsDBNull(.Fields("DS_OBS_PESO_ONZE").Value) = False Then Me.txt_ObsPeso_Onze.Text = .Fields("DS_OBS_PESO_ONZE").Value
                If IsDBNull(.Fields("DS_OBS_PESO_DOZE").Value) = False Then Me.txt_ObsPeso_Doze.Text = .Fields("DS_OBS_PESO_DOZE").Value
                If IsDBNull(.Fields("DS_OBS_PESO_TREZE").Value) = False Then Me.txt_ObsPeso_Treze.Text = .Fields("DS_OBS_PESO_TREZE").Value
                If IsDBNull(.Fields("DS_OBS_PESO_QUATORZE").Value) = False Then Me.txt_ObsPeso_Quatorze.Text = .Fields("DS_OBS_PESO_QUATORZE").Value

                ' The observation fields for each quantity are likewise copied only when not null.
                If IsDBNull(.Fields("DS_OBS_QTDE_UM").Value) = False Then Me.txt_ObsQtde_Um.Text = .Fields("DS_OBS_QTDE_UM").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_DOIS").Value) = False Then Me.txt_ObsQtde_Dois.Text = .Fields("DS_OBS_QTDE_DOIS").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_TRES").Value) = False Then Me.txt_ObsQtde_Tres.Text = .Fields("DS_OBS_QTDE_TRES").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_QUATRO").Value) = False Then Me.txt_ObsQtde_Quatro.Text = .Fields("DS_OBS_QTDE_QUATRO").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_CINCO").Value) = False Then Me.txt_ObsQtde_Cinco.Text = .Fields("DS_OBS_QTDE_CINCO").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_SEIS").Value) = False Then Me.txt_ObsQtde_Seis.Text = .Fields("DS_OBS_QTDE_SEIS").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_SETE").Value) = False Then Me.txt_ObsQtde_Sete.Text = .Fields("DS_OBS_QTDE_SETE").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_OITO").Value) = False Then Me.txt_ObsQtde_Oito.Text = .Fields("DS_OBS_QTDE_OITO").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_NOVE").Value) = False Then Me.txt_ObsQtde_Nove.Text = .Fields("DS_OBS_QTDE_NOVE").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_DEZ").Value) = False Then Me.txt_ObsQtde_Dez.Text = .Fields("DS_OBS_QTDE_DEZ").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_ONZE").Value) = False Then Me.txt_ObsQtde_Onze.Text = .Fields("DS_OBS_QTDE_ONZE").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_DOZE").Value) = False Then Me.txt_ObsQtde_Doze.Text = .Fields("DS_OBS_QTDE_DOZE").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_TREZE").Value) = False Then Me.txt_ObsQtde_Treze.Text = .Fields("DS_OBS_QTDE_TREZE").Value
                If IsDBNull(.Fields("DS_OBS_QTDE_QUATORZE").Value) = False Then Me.txt_ObsQtde_Quatorze.Text = .Fields("DS_OBS_QTDE_QUATORZE").Value

                ' A validity date is shown only when IsDate accepts it. Otherwise the box keeps
                ' its current text.
                If IsDate(.Fields("DT_VALIDADE").Value) = True Then Me.txt_DtValidade.Text = .Fields("DT_VALIDADE").Value


                ' The validity day count is assigned without a guard, so a null value would raise
                ' an exception here.
                Me.txt_diasValidade.Text = .Fields("NR_DIAS_VALIDADE").Value

                ' The unit conversion factor and the ANP production operation code are copied only
                ' when numeric.
                If IsNumeric(.Fields("VL_CONVERSAO_UNIDADE_ISIMP").Value) = True Then Me.txt_Conversao_Unidade_ISIMP.Text = .Fields("VL_CONVERSAO_UNIDADE_ISIMP").Value

                If IsNumeric(.Fields("CD_OPERACAO_PRODUCAO_ANP").Value) = True Then Me.txtOperacaoProducao.Text = .Fields("CD_OPERACAO_PRODUCAO_ANP").Value

                ' Updates the status bar and repaints it before the login and material description
                ' fields are read.
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Fills the creating user (DS_LOGIN) and the last updating user (DS_LOGINAT)
                ' labels, each only when not null.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                ' On this path the description comes from the view, not from Desc_Entidade, which
                ' only the empty-result branch uses.
                If IsDBNull(.Fields("DS_MATERIAL").Value) = False Then Me.lbl_Material.Text = .Fields("DS_MATERIAL").Value

            End With

            ' This call is reached only when a row was found, because the empty branch has already
            ' called Loading_Fim and exited.
            Call Loading_Fim(False)

            ' Called only after a successful load. The no-record path and the Catch do not reach
            ' it.
            Controla_Botoes(4)

            ' "Pronto." is written only on the normal path. On an exception, the status bar keeps
            ' whichever "Aguarde..." message was last set.
            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The message passed on combines the exception text with the name of the running
            ' method, which is Localizar, found through reflection. The form name is passed as the
            ' source.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
