/*
 * Stateless helpers for building and reading fixed-width banking records: number and date
 * conversion, CPF and CNPJ formatting and check digits, field padding, boleto line-to-barcode
 * conversion, mod-11 checking and positional reads from a 44-digit barcode. Preencher sits on
 * IsNumber, IsInteger, PreencherDecimal, ConverteDecimal, RemoveAcentos and the two Completa
 * methods to produce a field of fixed width. validaLinhaDigitavel reuses convertToCodigoDeBarras
 * and Mod11, and setTipoInscricao picks IsCpf or IsCnpj by length.
 */
using System;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace dalroLor_DDA.Utilidades
{
    public class clsUtils
    {
        public clsUtils()
        {

        }
        #region Converte String
        /// <summary>
        /// Any conversion failure, such as "abc" or a value beyond Int32, returns 0, so 0 cannot be
        /// told apart from bad input; surrounding whitespace is accepted, so " 12" gives 12.
        /// </summary>
        public int ConvertToInt32(string value)
        {
            try
            {
                return Convert.ToInt32(value);
            }
            catch
            {
                return 0;
            }
        }

        public string TrimSpaces(string value)
        {
            // Only the space character is removed from both ends; tabs stay, and null throws.
            return value.TrimStart(' ').Trim(' ').TrimEnd(' ');
        }

        public string convertToDate(string value, bool br = true)
        {
            string date = "";
            if (br == true)
            {
                // Day-month-year input is only slashed: "12345678" becomes "12/34/5678"; the
                // pattern is not anchored, so each eight-digit run is rewritten, other text passes
                // through, and no range is checked.
                Regex re = new Regex(@"([0-9]{2})([0-9]{2})([0-9]{4})");
                date = re.Replace(value, "$1/$2/$3");
            }
            else
            {
                // Year-month-day input is reordered: "12345678" becomes "78/56/1234".
                Regex re = new Regex(@"([0-9]{4})([0-9]{2})([0-9]{2})");
                date = re.Replace(value, "$3/$2/$1");
            }
            return date;
        }

        public string convertToCpfCnpj(string value)
        {
            string cpfcnpj = "";
            // Groups are numbered from the outer parentheses, so the CNPJ parts are $3 to $7; the
            // two-digit branch is tried first, which is what fits a 14-digit value.
            Regex cnpj = new Regex(@"((([0-9]{2}|[0-9]{3}))([0-9]{3})([0-9]{3})([0-9]{4})([0-9]{2}))");

            Regex cpf = new Regex(@"(([0-9]{3})([0-9]{3})([0-9]{3})([0-9]{2}))");
            // Leading zeros are removed only to decide the length and are padded back:
            // "00012345678" becomes "000.123.456-78"; punctuation is not removed, so it counts
            // toward the length.
            value = value.TrimStart(' ', '0').Trim(' ').TrimEnd(' ');
            if (value.Length <= 11)
            {
                value = value.PadLeft(11, '0');
                cpfcnpj = cpf.Replace(value, "$2.$3.$4-$5");
            }
            else
            {
                // Anything over 11 characters is read as a CNPJ: "12345678901234" becomes
                // "12.345.678/9012-34".
                value = value.PadLeft(14, '0');
                cpfcnpj = cnpj.Replace(value, "$3.$4.$5/$6-$7");
            }
            return cpfcnpj;
        }

        public double convertToDouble(string value)
        {
            Regex dec = new Regex(@"([0-9]{13})([0-9]{2})");
            return Convert.ToDouble(string.Format("{0:0,0.00}", dec.Replace(value, "$1,$2")));
        }

        public bool IsCpf(string cpf)
        {
            int[] multiplicador1 = new int[9] { 10, 9, 8, 7, 6, 5, 4, 3, 2 };
            int[] multiplicador2 = new int[10] { 11, 10, 9, 8, 7, 6, 5, 4, 3, 2 };
            string tempCpf;
            string digito;
            int soma;
            int resto;

            cpf = cpf.Trim();
            cpf = cpf.Replace(".", "").Replace("-", "");

            // Dots and hyphens are removed first, so "111.444.777-35" is checked as 11 digits; a
            // non-digit among the first nine makes int.Parse throw FormatException.
            if (cpf.Length != 11)
            {
                return false;
            }

            tempCpf = cpf.Substring(0, 9);
            soma = 0;

            for (int i = 0; i <= 8; i++)
            {
                soma += int.Parse(tempCpf[i].ToString()) * multiplicador1[i];
            }

            // For "111444777" the weighted sum is 162, remainder 8, so the first digit is 11 - 8 =
            // 3; remainders 0 and 1 give 0.
            resto = soma % 11;

            if (resto < 2)
            {
                resto = 0;
            }
            else
            {
                resto = 11 - resto;
            }

            digito = resto.ToString();

            tempCpf = tempCpf + digito;
            soma = 0;

            for (int i = 0; i <= 9; i++)
            {
                soma += int.Parse(tempCpf[i].ToString()) * multiplicador2[i];
            }

            // Over "1114447773" the sum is 204, remainder 6, second digit 5, so the value must end
            // in "35".
            resto = soma % 11;

            if (resto < 2)
            {
                resto = 0;
            }
            else
            {
                resto = 11 - resto;
            }

            digito += resto.ToString();

            return cpf.EndsWith(digito);
        }

        public bool IsCnpj(string cnpj)
        {
            // Null, empty or whitespace-only input is rejected before any cleaning.
            if (string.IsNullOrWhiteSpace(cnpj))
                return false;

            // Limpa e padroniza o CNPJ
            cnpj = System.Text.RegularExpressions.Regex.Replace(cnpj.ToUpper(), @"[^A-Z0-9]", "");

            // Letters survive the cleaning and lower-case ones become upper-case, so a
            // 14-character alphanumeric value reaches the calculation; separators do not count
            // toward the length.
            if (cnpj.Length != 14)
                return false;

            // Pesos para base dos cálculos
            int[] pesos1 = { 5, 4, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2 };
            int[] pesos2 = { 6, 5, 4, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2 };

            // Separa base dos dígitos verificadores
            string baseCnpj = cnpj.Substring(0, 12);

            // Calcula primeiro dígito
            int soma = 0;
            for (int i = 0; i < 12; i++)
                soma += GetValor(baseCnpj[i]) * pesos1[i];

            int resto = soma % 11;
            // For the base "112223330001" the sum is 102, remainder 3, so the first digit is 8.
            int dig1 = resto < 2 ? 0 : 11 - resto;
            baseCnpj += dig1.ToString();

            // Calcula segundo dígito
            soma = 0;
            for (int i = 0; i < 13; i++)
                soma += GetValor(baseCnpj[i]) * pesos2[i];

            resto = soma % 11;
            // Continuing, the 13 characters sum to 120, remainder 10, second digit 1, so
            // "11222333000181" is accepted.
            int dig2 = resto < 2 ? 0 : 11 - resto;

            // Compara com os dígitos verificadores originais
            string digitosCalculados = $"{dig1}{dig2}";
            // The computed pair is always numeric, so letters in the last two positions fail.
            return cnpj.EndsWith(digitosCalculados);
        }

        // Converte letras do CNPJ para valores numéricos
        private int GetValor(char c)
        {
            // Each character counts as its character code minus 48: digits keep their value, letters count as 17 for A up to 42 for Z.
            return c - '0';
        }

        #region Formatações
        /// <summary>
        /// Shorter values are left-padded with zeros ("1" becomes "001"); three or more characters
        /// return unchanged, and null ends in the wrapping exception.
        /// </summary>
        public string formataNrBanco(string NrBanco)
        {
            string Retorno = "";

            try
            {
                //Formata Nr Banco
                if (NrBanco.Length < 3)
                {
                    Retorno = NrBanco.PadLeft(3, '0');
                }
                else
                {
                    Retorno = NrBanco;
                }

                //Retorno
                return Retorno;
            }
            catch (Exception erro)
            {
                throw new Exception("Erro na formatação do Banco {0}." + NrBanco, erro);
            }
        }

        /// <summary>
        /// Only 32- and 64-bit integer types count; byte, sbyte, short and ushort do not, so
        /// Preencher treats them like fractional values.
        /// </summary>
        public bool IsInteger(object value)
        {
            return value is Int32 || value is Int64 || value is UInt32 || value is UInt64;
        }

        public bool IsNumber(object value)
        {
            return value is SByte || value is Byte ||
                   value is Int16 || value is UInt16 ||
                   value is Int32 || value is UInt32 ||
                   value is Int64 || value is UInt64 ||
                   value is Single || value is Double || value is Decimal;
        }

        public string PreencherDecimal(decimal Valor, int Tamanho)
        {
            try
            {
                // Math.Round on a decimal rounds half to even before scaling to cents: 12.345m
                // gives "1234" and 12.5m gives "1250".
                long Campo = Convert.ToInt64(Math.Round(Valor, 2) * 100);

                return Campo.ToString();
            }
            catch (Exception erro)
            {
                throw new Exception("Erro no preenchimento do decimal.", erro);
            }
        }

        public decimal ConverteDecimal(string value)
        {
            try
            {
                // Parsed with the current culture; any exception other than overflow or
                // ArgumentException, such as FormatException for non-numeric text, falls to the
                // last handler.
                return Convert.ToDecimal(value);
            }
            catch (OverflowException erro)
            {
                throw new Exception("Estouro na conversão de String para Decimal.", erro);
            }
            catch (ArgumentException erro)
            {
                throw new Exception("A string não pode ser formatada como decimal.", erro);
            }
            catch (Exception erro)
            {
                throw new Exception("A string é nula ou vazia.", erro);
            }
        }

        public string RemoveAcentos(string texto)
        {
            if (string.IsNullOrEmpty(texto))
                return string.Empty;

            // Windows' best-fit mapping of iso-8859-8 turns accented letters into plain ones; Mono
            // has no best fit and writes "?", so the marks are taken off before encoding.
            texto = new string(texto.Normalize(NormalizationForm.FormD)
                .Where(c => System.Globalization.CharUnicodeInfo.GetUnicodeCategory(c) != System.Globalization.UnicodeCategory.NonSpacingMark)
                .ToArray());
            // By this point "ação" is "acao" and comes back as "ACAO"; the byte round trip leaves
            // ASCII text unchanged.
            byte[] bytes = System.Text.Encoding.GetEncoding("iso-8859-8").GetBytes(texto);

            return System.Text.Encoding.UTF8.GetString(bytes).ToUpper();
        }

        public string Preencher(object Campo, int Tamanho, bool PreencherADireita = false, bool PreencherComBrancos = false)
        {
            string Retorno = "";

            try
            {
                // Floating, decimal and small integer values take the cents route; everything
                // else, including int and long, is handled as text.
                if (IsNumber(Campo) && !(IsInteger(Campo)))
                {
                    int Inteiro = (int)Convert.ToDouble(Campo);
                    // When the value rounded to two places has no fraction, "00" is appended to
                    // the integer part: 12.0 and 12.001 both give "1200", and (short)5 gives
                    // "500".
                    if (Math.Round(Convert.ToDouble(Campo), 2) - Inteiro == 0)
                    {
                        Campo = Inteiro + "00";

                        if (PreencherADireita)
                        {
                            if (PreencherComBrancos)
                            {
                                Retorno = CompletaDireta(Campo, Tamanho, ' ');
                            }
                            else
                            {
                                Retorno = CompletaDireta(Campo, Tamanho, '0');
                            }
                        }
                        else
                        {
                            if (PreencherComBrancos)
                            {
                                Retorno = CompletaEsquerda(Campo, Tamanho, ' ');
                            }
                            else
                            {
                                Retorno = CompletaEsquerda(Campo, Tamanho, '0');
                            }
                        }
                    }
                    else if (PreencherADireita)
                    {
                        if (PreencherComBrancos)
                        {
                            // Values with cents go through ConverteDecimal and PreencherDecimal,
                            // so 12.34 becomes "1234" before padding.
                            Retorno = CompletaDireta(PreencherDecimal(ConverteDecimal(Campo.ToString()), Tamanho), Tamanho, ' ');
                        }
                        else
                        {
                            Retorno = CompletaDireta(PreencherDecimal(ConverteDecimal(Campo.ToString()), Tamanho), Tamanho, '0');
                        }
                    }
                    else
                    {
                        if (PreencherComBrancos)
                        {
                            Retorno = CompletaEsquerda(PreencherDecimal(ConverteDecimal(Campo.ToString()), Tamanho), Tamanho, ' ');
                        }
                        else
                        {
                            Retorno = CompletaEsquerda(PreencherDecimal(ConverteDecimal(Campo.ToString()), Tamanho), Tamanho, '0');
                        }
                    }
                }
                else
                {
                    // The text path removes accents and upper-cases before padding; with the
                    // defaults, int 42 at width 5 gives "00042".
                    if (PreencherADireita)
                    {
                        if (PreencherComBrancos)
                        {
                            Retorno = CompletaDireta(RemoveAcentos(Campo.ToString()), Tamanho, ' ');
                        }
                        else
                        {
                            Retorno = CompletaDireta(RemoveAcentos(Campo.ToString()), Tamanho, '0');
                        }
                    }
                    else
                    { 
                        if (PreencherComBrancos)
                        {
                            Retorno = CompletaEsquerda(RemoveAcentos(Campo.ToString()), Tamanho, ' ');
                        }
                        else
                        {
                            Retorno = CompletaEsquerda(RemoveAcentos(Campo.ToString()), Tamanho, '0');
                        }
                    }
                }

                return Retorno;
            }
            catch (Exception erro)
            {
                // Campo must be non-null; other failures are rethrown wrapped.
                throw new Exception("Erro no preenchimento do campo {0}" + Campo.GetType().Name, erro);
            }
        }

        private string CompletaEsquerda(object obj, int Tam, char Formato)
        {
            try
            {
                string Campo = obj.ToString();
                string Retorno = "";

                // Longer values keep their first Tam characters even though padding goes left:
                // "ABCDEF" at 4 gives "ABCD", "AB" with '0' gives "00AB".
                if (Campo.Length > Tam)
                {
                    Retorno = Campo.Substring(0, Tam).PadLeft(Tam, Formato);
                }
                else
                {
                    Retorno = Campo.PadLeft(Tam, Formato);
                }

                return Retorno;
            }
            catch (Exception erro)
            {
                throw new Exception("Erro na Formatação do campo.", erro);
            }
        }

        private string CompletaDireta(object value, int Tamanho, char Formato)
        {
            string Campo = value.ToString();
            string Retorno = "";

            // Same truncation with right padding ("AB" at 4 with a space gives "AB  "); there is
            // no local catch, so errors reach Preencher's handler directly.
            if (Campo.Length > Tamanho)
            {
                Retorno = Campo.Substring(0, Tamanho).PadRight(Tamanho, Formato);
            }
            else
            {
                Retorno = Campo.PadRight(Tamanho, Formato);
            }

            return Retorno;
        }

        public string extrairData(DateTime value)
        {
            try
            {
                DateTime dtData = Convert.ToDateTime(value);
                return dtData.ToString("ddMMyyyy");
            }
            catch (Exception erro)
            {
                throw new Exception("Valor do Campo Data não foi informado. " + erro.Message);
            }
        }

        public string extrairHora(DateTime value)
        {
            try
            {
                DateTime dtData = Convert.ToDateTime(value);
                // HH is the 24-hour clock, so the result is always six digits.
                return dtData.ToString("HHmmss");
            }
            catch (Exception erro)
            {
                throw new Exception("Valor do Campo Hora não foi informado.", erro);
            }
        }

        public int Mod11(string strNumero)
        {
            int I;
            int intSoma = 0;
            int intBase = 2;
            int intDigito = 0;

            // Weights run 2 to 9 from the rightmost digit and restart at 2; for "123" the sum is
            // 3*2 + 2*3 + 1*4 = 16.
            for (I = strNumero.Length - 1; I >= 0; I--)
            {
                intSoma = intSoma + Convert.ToInt32(strNumero.Substring(I, 1)) * intBase;
                if (intBase < 9)   //Aumenta base de multiplicação entre 2..9 depois reinicia sequencia
                {
                    intBase = intBase + 1;
                }
                else
                {
                    intBase = 2;
                }
            }

            // 16 % 11 is 5, so the digit is 6; remainders 0 and 1 give 11 and 10, which the next
            // steps turn into 1, so the result is always 1 to 9.
            intDigito = 11 - intSoma % 11;

            if (intDigito > 9)   //Números maiores que 9 são transfomados em 0
            {
                intDigito = 0;
            }

            if (intDigito == 0)  //Não existe 0 então o dígito verificador recebe 1
            {
                intDigito = 1;
            }
            return intDigito;
        }

        public string convertToCodigoDeBarras(string linha = "")
        {
            string posicao1a9 = "", posicao11a20 = "", posicao22a31 = "";
            string posicao33 = "", posicao34a47 = "", posicao5a9 = "";
            string posicao21a31 = "";
            string posicao15a19 = "";
            string posicao25a33 = "";

            // Fewer than 47 digits are right-padded with zeros; digits past the 47th are ignored.
            string digitos = Regex.Replace(linha, "[^0-9]", "");
            if (digitos.Length < 47)
            {
                digitos = digitos.PadRight(47, '0');
            }

            posicao1a9 = digitos.Substring(0, 9);

            posicao11a20 = digitos.Substring(10, 10);

            posicao22a31 = digitos.Substring(21, 10);

            posicao33 = digitos.Substring(32, 1);
            posicao34a47 = digitos.Substring(33, 14);

            // Skipping indexes 9, 20 and 31 drops the three field check digits, leaving 44: the
            // three fields (bank, currency and 25 free-field digits), the general check digit,
            // then due factor and value.
            digitos = posicao1a9 + posicao11a20 + posicao22a31 + posicao33 + posicao34a47;

            posicao5a9 = digitos.Substring(0, 3); //Banco Favorecido
            posicao21a31 = digitos.Substring(3, 1); //Moeda
            posicao34a47 = digitos.Substring(4, 25); //Campo livre
            posicao33 = digitos.Substring(29, 1); //Digito verificador
            posicao15a19 = digitos.Substring(30, 4); //Fator vencimento
            posicao25a33 = digitos.Substring(34, 10); //Valor

            // Barcode order is bank, currency, check digit, due factor, value, free field: 3 + 1 +
            // 1 + 4 + 10 + 25 = 44 digits; an empty line gives 44 zeros.
            return (posicao5a9 + posicao21a31 + posicao33 + posicao15a19 + posicao25a33 + posicao34a47);
        }
        #endregion

        public string verificarDigito(string NrCodigoDeBarras)
        {
            int intDigito = -1;
            string strDigito = "";

            // The check digit at index 4 is left out of the 43 digits summed; input needs at least
            // 44 characters, and an empty result means the digit matches.
            intDigito = Mod11(NrCodigoDeBarras.Substring(0, 4) + NrCodigoDeBarras.Substring(5, 39));

            if (intDigito != Convert.ToInt32(NrCodigoDeBarras.Substring(4, 1)))
            {
                strDigito = string.Format("O dígito verificador informado é {0}, o correto é {1}.", NrCodigoDeBarras.Substring(4, 1), intDigito);
            }
            else
            {
                strDigito = "";
            }

            return strDigito;
        }

        public bool validaCodigoBarras(string NrCodigoDeBarras)
        {
            try
            {
                // Shorter input returns false instead of throwing; characters past 44 are ignored,
                // while non-digits make Mod11 or Convert throw and are rewrapped.
                if (NrCodigoDeBarras.Length < 44)
                {
                    return false;
                }

                int intDigito = Mod11(NrCodigoDeBarras.Substring(0, 4) + NrCodigoDeBarras.Substring(5, 39));

                if (intDigito != Convert.ToInt32(NrCodigoDeBarras.Substring(4, 1)))
                {
                    return false;
                }

                return true;
            }
            catch (Exception erro)
            {
                throw new Exception("Erro: ", erro);
            }
        }

        public bool validaLinhaDigitavel(string NrLinhaDigitavel)
        {
            string linha = "";
            string codigoDeBarras = "";

            try
            {
                linha = Regex.Replace(NrLinhaDigitavel, "[^0-9]", "");
                if (linha.Length < 47)
                {
                    return false;
                }

                codigoDeBarras = convertToCodigoDeBarras(linha);

                // Only the general check digit is verified; the field check digits dropped during
                // conversion take no part.
                int intDigito = Mod11(codigoDeBarras.Substring(0, 4) + codigoDeBarras.Substring(5, 39));
                if (intDigito != Convert.ToInt32(codigoDeBarras.Substring(4, 1)))
                {
                    return false;
                }

                return true;
            }
            catch (Exception erro)
            {
                throw new Exception("Erro: ", erro);
            }
        }

        public string ExtrairBancoFavorecido(string CodBarra)
        {
            // Positions follow the 44-digit order produced by convertToCodigoDeBarras.
            return CodBarra.Substring(0, 3);
        }

        public int ExtrairMoeda(string CodBarra)
        {
            return Convert.ToInt32(CodBarra.Substring(3, 1));
        }

        public string ExtrairDigitoVerificador(string CodBarra)
        {
            return CodBarra.Substring(4, 1);
        }

        public string ExtrairFatorDeVencimento(string CodBarra)
        {
            return CodBarra.Substring(5, 4);
        }

        public string ExtrairValor(string CodBarra)
        {
            // Ten digits in cents, still text; setBoleto divides the parsed number by 100.
            return CodBarra.Substring(9, 10);
        }

        public string ExtrairCampoLivre(string CodBarra)
        {
            // Everything from index 19 on, 25 digits for a 44-digit code; input shorter than 19
            // throws.
            return CodBarra.Substring(19, CodBarra.Length - 19);
        }

        public int setTipoInscricao(string value)
        {
            int Retorno;
            // This runs before the try, so a null value throws NullReferenceException unwrapped.
            string Documento = value.Replace(".", "").Replace("/", "").Replace("-", "");

            try
            {
                // IsCpf needs exactly 11 digits, so a document with its leading zeros removed
                // returns 0; results are 1 for CPF, 2 for CNPJ, 0 otherwise.
                if ((Documento.Length <= 11) && IsCpf(Documento))
                {
                    Retorno = 1;
                }
                else if ((Documento.Length > 11) && IsCnpj(Documento))
                {
                    Retorno = 2;
                }
                else
                {
                    Retorno = 0;
                }

                return Retorno;
            }
            catch (Exception erro)
            {
                throw new Exception("O Número do documento informado não é valido.", erro);
            }
        }

        public string formataCpfCnpj(string nrDocumento)
        {
            try
            {
                // Only outer spaces and dots, hyphens and slashes go: "12.345.678/9012-34" becomes
                // "12345678901234"; inner spaces stay and nothing is padded.
                return nrDocumento
                    .TrimStart(' ')
                    .Trim(' ')
                    .Replace(".", "")
                    .Replace("-", "")
                    .Replace("/", "")
                    .TrimEnd(' ');
            }
            catch (Exception erro)
            {
                throw new Exception("Erro ao formatar o Documento.", erro);
            }
        }
        #endregion
    }
}
