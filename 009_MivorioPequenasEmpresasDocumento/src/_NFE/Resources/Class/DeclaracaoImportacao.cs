/*
 * Describes one import declaration: its number, registration and clearance dates, clearance place
 * and state, transport route, intermediary code and the additions under it.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;
using System;
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class DeclaracaoImportacao
    {
        public DeclaracaoImportacao()
        {
            // Starting with an empty list lets callers add Adicao entries without a null check,
            // though the public setter can still replace the list or set it to null.
            this.Adicao = new List<Adicao>();
        }

        public int Numero { get; set; }
        public DateTime Registro { get; set; }
        public string LocalDesembaraco { get; set; }
        public int CodigoUF { get; set; }
        public string UFDesembaraco { get; set; }
        public DateTime Desembaraco { get; set; }
        public int CodigoViaTransporte { get; set; }
        public ViaTransporte ViaTransporte { get; set; }
        public List<Adicao> Adicao { get; set; }
        public int Intermedio { get; set; }
    }
}
