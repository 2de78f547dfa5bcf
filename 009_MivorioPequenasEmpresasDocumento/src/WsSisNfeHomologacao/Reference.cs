/*
 * Holds the results of four asynchronous web service operations, one event-argument class per
 * operation, all built on AsyncCompletedEventArgs. Each class keeps the raw object array from the
 * call together with the error, cancelled flag and user state. Result reads slot 0 of that array
 * and DescricaoErros reads slot 1, both casting to a fixed type. Each getter first calls
 * RaiseExceptionIfNecessary, so a failed or cancelled call throws instead of handing back data.
 * Warning 1591, the compiler warning for public members without XML doc comments, is turned off
 * here and restored at the end.
 */
#pragma warning disable 1591

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.WsSisNfeHomologacao {
    using System;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System.ComponentModel;


    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0")]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.ComponentModel.DesignerCategoryAttribute("code")]
    public class GerarNotaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Raw reply values in a fixed order: the main result at index 0 and the error descriptions
        /// at index 1.
        /// </summary>
        private object[] results;

        /// <summary>
        /// Internal, so only code in this assembly can create these arguments; the base class
        /// stores the exception, the cancelled flag and the user state.
        /// </summary>
        internal GerarNotaCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        public tcRetornoNota Result {
            get {
                // Throws if the base class holds an exception or the call was cancelled, so the
                // cast below runs only for a completed call.
                this.RaiseExceptionIfNecessary();
                return ((tcRetornoNota)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Second output of the reply, which the service fills separately from the main result.
        /// </summary>
        public tcEstruturaDescricaoErros[] DescricaoErros {
            get {
                this.RaiseExceptionIfNecessary();
                return ((tcEstruturaDescricaoErros[])(this.results[1]));
            }
        }
    }

    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0")]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.ComponentModel.DesignerCategoryAttribute("code")]
    public class CancelarNotaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        internal CancelarNotaCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Same slot layout as the other classes: index 0 is cast to tcRetornoNota.
        /// </summary>
        public tcRetornoNota Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((tcRetornoNota)(this.results[0]));
            }
        }

        public tcEstruturaDescricaoErros[] DescricaoErros {
            get {
                this.RaiseExceptionIfNecessary();
                return ((tcEstruturaDescricaoErros[])(this.results[1]));
            }
        }
    }

    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0")]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.ComponentModel.DesignerCategoryAttribute("code")]
    public class ConsultarNotaPrestadorCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        internal ConsultarNotaPrestadorCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Unlike the other three classes, slot 0 here is cast to tcDadosNota rather than
        /// tcRetornoNota.
        /// </summary>
        public tcDadosNota Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((tcDadosNota)(this.results[0]));
            }
        }

        public tcEstruturaDescricaoErros[] DescricaoErros {
            get {
                this.RaiseExceptionIfNecessary();
                return ((tcEstruturaDescricaoErros[])(this.results[1]));
            }
        }
    }

    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2046.0")]
    [global::System.Diagnostics.DebuggerStepThroughAttribute()]
    [global::System.ComponentModel.DesignerCategoryAttribute("code")]
    public class ConsultarNotaValidaCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        internal ConsultarNotaValidaCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Reading this after a failed call throws before the array is touched, whatever the array
        /// holds.
        /// </summary>
        public tcRetornoNota Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((tcRetornoNota)(this.results[0]));
            }
        }

        /// <summary>
        /// The cast fails at run time if slot 1 holds anything other than a
        /// tcEstruturaDescricaoErros array or null.
        /// </summary>
        public tcEstruturaDescricaoErros[] DescricaoErros {
            get {
                this.RaiseExceptionIfNecessary();
                return ((tcEstruturaDescricaoErros[])(this.results[1]));
            }
        }
    }
}

#pragma warning restore 1591
