/*
 * Base class for clients that call a service through reflection. A subclass stores a proxy object
 * in WebServiceInstance. ExecuteMethod then looks up the named method on that object's runtime
 * type and invokes it with the caller's arguments. Before each lookup, the stored certificate is
 * added to the proxy's ClientCertificates collection through reflection, so the proxy type must
 * expose that property with an Add method.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Helpers;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Interface;
using System;
using System.Reflection;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class {
    public abstract class BaseWebService : IWebService {
        protected readonly X509Certificate2 db;
        /// <summary>
        /// Must be set before ExecuteMethod is called; it starts null here, and each subclass
        /// constructor assigns it.
        /// </summary>
        public object WebServiceInstance;

        public BaseWebService(X509Certificate2 certificado) {
            db = certificado;
        }

        protected virtual MethodInfo GetRemoteMethodInfo(string methodName) {
            Type type = WebServiceInstance.GetType();
            PropertyInfo propertyInfo = type.GetProperty("ClientCertificates");
            propertyInfo.PropertyType.GetMethod("Add").Invoke(propertyInfo.GetValue(WebServiceInstance, null), new object[] {db});
            MethodInfo method = type.GetMethod(methodName);
            return method;
        }

        /// <summary>
        /// The invoked result is cast directly to T, so T must match the remote method's return
        /// type. An unknown method name gives a null MethodInfo, and Invoke on it throws
        /// NullReferenceException.
        /// </summary>
        public virtual T ExecuteMethod<T>(string methodName, params object[] parameters) {
             return (T) GetRemoteMethodInfo(methodName).Invoke(WebServiceInstance, parameters);
        }
    }
}
