/*
 * Derives from MarshalByRefObject so calls can reach an instance living in another AppDomain.
 * GetAssembly loads a file there and rethrows any failure as InvalidOperationException.
 */
using System;
using System.Reflection;

namespace EasySetup
{
    class ProxyDomain : MarshalByRefObject
    {
        public void GetAssembly(string AssemblyPath)
        {
            try
            {
                Assembly.LoadFrom(AssemblyPath);
            }
            catch (Exception ex)
            {
                throw new InvalidOperationException(ex.Message, ex);
            }
        }
    }
}
