/*
 * Delivers the outcome of the asynchronous RecepcionarLoteRps and CancelarNfse calls to their
 * completion handlers. Each args class keeps the object array returned by the call, and its base
 * keeps the error, cancel flag and user state. Result checks that state before casting the first
 * entry to string.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.WsProninHomologacao
{
    using System;
    using System.ComponentModel;

    /// <summary>Evento do fim de uma chamada assíncrona a RecepcionarLoteRps.</summary>
    public delegate void RecepcionarLoteRpsCompletedEventHandler(object sender, RecepcionarLoteRpsCompletedEventArgs e);

    /// <summary>Resultado de uma chamada assíncrona a RecepcionarLoteRps.</summary>
    public partial class RecepcionarLoteRpsCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;

        /// <summary>
        /// The constructor is internal, so only code in this assembly builds these args.
        /// </summary>
        internal RecepcionarLoteRpsCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public string Result
        {
            get
            {
                // If the call failed, this throws the stored error wrapped in a
                // TargetInvocationException; if the call was cancelled, it throws
                // InvalidOperationException; in both cases results is never read.
                RaiseExceptionIfNecessary();
                return (string)results[0];
            }
        }
    }

    /// <summary>Evento do fim de uma chamada assíncrona a CancelarNfse.</summary>
    public delegate void CancelarNfseCompletedEventHandler(object sender, CancelarNfseCompletedEventArgs e);

    /// <summary>Resultado de uma chamada assíncrona a CancelarNfse.</summary>
    public partial class CancelarNfseCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;

        internal CancelarNfseCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public string Result
        {
            get
            {
                // This is the same guard as in the RecepcionarLoteRps args.
                RaiseExceptionIfNecessary();
                return (string)results[0];
            }
        }
    }
}
