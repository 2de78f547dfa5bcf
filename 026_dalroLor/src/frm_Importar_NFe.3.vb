' Registers an imported NF-e's carrier as an entity in the database, together with its vehicle.
' Gravar_Transportador looks up the carrier city's code and CEP and formats the document number
' with a CNPJ or CPF mask. If an entity with that number exists, it only flags it as a carrier;
' otherwise it inserts a new entity through an ADO recordset. In both branches it passes the
' vehicle data to Gravar_Veiculo, which returns a vehicle code through its ByRef parameter. Each
' step writes a message to frm_Principal's status bar and calls Application.DoEvents so the
' message is painted before the next query runs.
#Region "Imports"
Imports ADODB
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Entities
Imports System.Drawing.Printing
Imports System.Security.Cryptography.X509Certificates
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.FormBase.Telas
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoBigData

#End Region

Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

#Region "Declaracoes"

#Region "PRIVATE Functions"

    Private Function Gravar_Transportador(ByRef CNPJ_Transportador As String, ByRef Cod_Veiculo As String, ByVal Transportador As _Importar_NFe.nTransportador) As Boolean
        ' A blank document number returns False before any lookup, so the caller's Cod_Veiculo is
        ' left as it was.
        If Trim(CNPJ_Transportador) = "" Then
            Gravar_Transportador = False
            Exit Function
        End If
        Try
            Dim Endereco As String
            Dim Cidade As String
            Dim UF As String
            Dim CEP As String
            Dim Cod_Cidade As String
            Dim Numero As String
            Dim Inscricao_Estadual As String
            Dim Cod_Entidade As String
            Dim Nome_Fantasia As String
            Dim Bairro As String
            Dim STR As String

            Endereco = Transportador.xEnder
            Cidade = Transportador.xMun
            UF = Transportador.UF
            CEP = ""
            Nome_Fantasia = Transportador.xNome
            Bairro = "NAO INFORMADO"
            Numero = CStr(0)
            STR = ""
            Cod_Cidade = ""
            Inscricao_Estadual = Transportador.IE

            ' The XML city name is stripped of accents, trimmed and upper-cased, and its quotes
            ' are doubled before it goes into the WHERE clause. The CEP lookup on the next line
            ' uses the same filter, so both values come from the same TBL_ENDERECO_CIDADES row.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Cidade."
            Application.DoEvents()
            'Cod_Municipio
            Cod_Cidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_CIDADE", "TBL_ENDERECO_CIDADES", "DS_CIDADE = '" & Replace(Procedures.TirarAcento(Cidade?.ToString.Trim.ToUpper), "'", "''") & "' AND DS_UF = '" & Replace(UF, "'", "''") & "'", "", "")
            CEP = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_CEP", "TBL_ENDERECO_CIDADES", "DS_CIDADE = '" & Replace(Procedures.TirarAcento(Cidade?.ToString.Trim.ToUpper), "'", "''") & "' AND DS_UF = '" & Replace(UF, "'", "''") & "'", "", "")
            ' A non-numeric result means the city was not matched. The user is told which name was
            ' searched and nothing is written.
            If Not IsNumeric(Cod_Cidade) Then
                MsgBox("Cidade do Transportador não Localizada no Banco de Dados do Sistema!" & vbCrLf & "Cidade informada no XML: " & Procedures.TirarAcento(Cidade?.ToString.Trim.ToUpper) & vbCrLf & "Impossível Cadastrar o Transportador.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Gravar_Transportador = False
                Exit Function
            End If

            ' The ByRef number is rewritten in masked form, so the entity search below and the
            ' inserted NR_CPFCNPJ both use the masked form. For example, 11222333000144 becomes
            ' 11.222.333/0001-44. Any length other than 14 goes through the CPF mask, e.g.
            ' 12345678901 becomes 123.456.789-01.
            If Len(CNPJ_Transportador) = 14 Then
                Dim mskCNPJ As New MaskedTextProvider("AA\.AAA\.AAA\/AAAA\-AA")
                mskCNPJ.Set(CNPJ_Transportador)
                CNPJ_Transportador = mskCNPJ.ToString
            Else
                Dim mskCPF As New MaskedTextProvider("999\.999\.999\-99")
                mskCPF.Set(CNPJ_Transportador)
                CNPJ_Transportador = mskCPF.ToString
            End If

            ' Empty address fields are stored as "NAO INFORMADO", the same placeholder used for
            ' Bairro.
            If Trim(Endereco) = "" Then Endereco = "NAO INFORMADO"

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Transportador Existe."
            Application.DoEvents()
            Cod_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_ENTIDADE", "TBL_ENTIDADES", "NR_CPFCNPJ = '" & Replace(CNPJ_Transportador, "'", "''") & "'", "", "")
            If IsNumeric(Cod_Entidade) Then        'Transportador Já Cadastrado
                frm_Principal.st_Status.Text = "Aguarde... Classificando Entidade como Transportador."
                Application.DoEvents()
                ' For an existing entity, only the carrier flag is set. Its name, address and city
                ' are not refreshed from the XML.
                CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET X_TRANSPORTADOR = 1 WHERE NR_CPFCNPJ = '" & Replace(CNPJ_Transportador, "'", "''") & "'")

                '****** ROTINA DE VEICULO ****** - 07/05/2008
                If Not (Transportador.VeicTransp Is Nothing) Then
                    Gravar_Veiculo(STR, Cod_Entidade, Transportador.VeicTransp)
                    Cod_Veiculo = STR
                End If
            Else
                frm_Principal.st_Status.Text = "Aguarde... Salvando Dados Transportador."
                Application.DoEvents()
                Dim rs As New Recordset
                Dim Strsql As String = ""
                Try
                    With rs
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' CD_ENTIDADE = 0 selects no rows. It opens an empty, updatable recordset
                        ' that supplies the table schema for AddNew.
                        Strsql = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                        .Open(Strsql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                        Strsql = String.Empty
                        .AddNew()
                        ' Quotes are removed here rather than doubled, because these values are
                        ' assigned to recordset fields instead of being concatenated into SQL.
                        Inscricao_Estadual = Replace(Inscricao_Estadual, "'", "")
                        CNPJ_Transportador = Replace(CNPJ_Transportador, "'", "")
                        Nome_Fantasia = Replace(Nome_Fantasia, "'", "")
                        CEP = Replace(CEP, "'", "")
                        Endereco = Replace(Endereco, "'", "")
                        Bairro = Replace(Bairro, "'", "")
                        .Fields("NR_IE").Value = Inscricao_Estadual
                        .Fields("NR_CPFCNPJ").Value = CNPJ_Transportador
                        .Fields("DS_ENTIDADE").Value = Nome_Fantasia
                        .Fields("DS_FANTASIA").Value = Nome_Fantasia
                        .Fields("NR_CEP").Value = CEP
                        .Fields("CD_CIDADE").Value = Cod_Cidade
                        .Fields("DS_ENDERECO").Value = Endereco
                        .Fields("NR_NUMERO").Value = Numero
                        .Fields("DS_BAIRRO").Value = Bairro
                        ' The entity is stamped with the current branch and user, and the same
                        ' user is recorded as the last updater.
                        .Fields("CD_FILIAL").Value = Codigo_Filial
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        .Fields("X_TRANSPORTADOR").Value = 1
                        .Fields("DT_ATUALIZACAO").Value = Date.Now
                        ' DS_FILIAL_ENTIDADE is filled only when branch restriction is enabled.
                        ' Otherwise the column keeps the table's default.
                        If validarFiliaisPermitidas Then
                            .Fields("DS_FILIAL_ENTIDADE").Value = Codigo_Filial
                        End If
                        .Update()

                        ' The new key must be read after Update and before Gravar_Veiculo, because
                        ' the vehicle row is linked to this carrier code.
                        Cod_Entidade = Busca_Identity("TBL_ENTIDADES")

                        '****** ROTINA DE VEICULO ****** - 07/05/2008
                        If Not (Transportador.VeicTransp Is Nothing) Then
                            Gravar_Veiculo(STR, Cod_Entidade, Transportador.VeicTransp)
                            Cod_Veiculo = STR
                        End If
                    End With
                Catch
                    ' On failure, a pending AddNew is cancelled when the cursor is on a record,
                    ' and the error is rethrown to the outer Catch. Finally then closes the
                    ' recordset.
                    If rs.State = ObjectStateEnum.adStateOpen AndAlso Not rs.BOF AndAlso Not rs.EOF Then rs.CancelUpdate()
                    Throw
                Finally
                    If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                End Try
            End If

            ' This is the only place that returns True. If an exception reaches the outer Catch,
            ' the function returns the default False.
            Gravar_Transportador = True
        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the method name appended. They are not
            ' propagated to the caller.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a vehicle by plate alone, not by carrier, so a plate already registered keeps its
    ''' existing row and code. A new row is inserted only when no numeric code is found.
    ''' </summary>
    Private Function Gravar_Veiculo(ByRef Cod_Veiculo As String, ByVal Cod_Transportador As String, ByVal Veiculo As _Importar_NFe.nVeicTransp) As Boolean
        Try

            Dim Placa As String
            Dim Cod_UF_Placa As String
            Dim Desc_UF_Placa As String
            Dim Quilometragem As Double

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código da UF."
            Application.DoEvents()
            ' The plate's state code is resolved from the UF abbreviation before the vehicle
            ' search. It is used only if a new row is inserted.
            Cod_UF_Placa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_ESTADO", "TBL_ENDERECO_ESTADOS", "DS_UF = '" & Replace(Veiculo.UF, "'", "''") & "'", "", "")


            frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Veículo."
            Application.DoEvents()
            ' Cod_Veiculo is overwritten by this lookup. When the plate exists, the lookup result
            ' is what the caller receives.
            Cod_Veiculo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_VEICULO", "TBL_ENTIDADES_VEICULOS", "NR_PLACA = '" & Replace(Veiculo.Placa, "'", "''") & "'", "", "")
            If Not IsNumeric(Cod_Veiculo) Then        'Veiculo Inexistente
                Dim rs As New Recordset
                Dim SQL As String = ""
                Try
                    With rs
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Veículo."
                        Application.DoEvents()
                        ' CD_VEICULO = 0 again opens an empty recordset just to add one row.
                        SQL = "SELECT * FROM DBO.TBL_ENTIDADES_VEICULOS WHERE (CD_VEICULO = 0)"
                        .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                        SQL = String.Empty
                        .AddNew()
                        .Fields("CD_TRANSPORTADOR").Value = Cod_Transportador
                        ' The plate is also used as the vehicle description, and mileage always
                        ' starts at 0 for vehicles created here.
                        .Fields("DS_VEICULO").Value = Veiculo.Placa
                        .Fields("NR_PLACA").Value = Veiculo.Placa
                        .Fields("CD_UF_PLACA").Value = Cod_UF_Placa
                        .Fields("NR_QUILOMETRAGEM").Value = 0
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        .Update()
                        ' After Update, the new identity replaces the non-numeric lookup result in
                        ' Cod_Veiculo.
                        Cod_Veiculo = Busca_Identity("TBL_ENTIDADES_VEICULOS")
                    End With
                Catch
                    If rs.State = ObjectStateEnum.adStateOpen AndAlso Not rs.BOF AndAlso Not rs.EOF Then rs.CancelUpdate()
                    Throw
                Finally
                    If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                End Try
            End If

        Catch ex As Exception
            ' A failure is reported and swallowed here. Cod_Veiculo keeps whatever value it held
            ' when the error occurred.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

#End Region

#End Region

End Class
