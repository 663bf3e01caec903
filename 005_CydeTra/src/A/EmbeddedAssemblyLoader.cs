/*
 * Hooks assembly and resource resolution on the current AppDomain so that a companion assembly can
 * be loaded from an embedded manifest resource. That assembly is named by the executing assembly's
 * simple name plus '&'. The static constructor registers both handlers before loading it, then
 * keeps the result for resource lookups. Initialize is empty; calling it only forces the static
 * constructor to run.
 */
using System;
using System.IO;
using System.Reflection;
using System.Resources;
using System.Runtime.CompilerServices;
using System.Runtime.Versioning;

namespace A {
	internal class EmbeddedAssemblyLoader {
		private static readonly Assembly s_resourceAssembly;

		static EmbeddedAssemblyLoader() {
        AppDomain.CurrentDomain.ResourceResolve += new ResolveEventHandler(OnResourceResolve);
        AppDomain.CurrentDomain.AssemblyResolve += new ResolveEventHandler(OnAssemblyResolve);
        Assembly executingAssembly = Assembly.GetExecutingAssembly();
        string key = GetResourceName(executingAssembly);
        // Resolving this name relies on the AssemblyResolve handler registered above, so the
        // registrations must stay before this call.
        s_resourceAssembly = Assembly.Load(key);
		}
		public EmbeddedAssemblyLoader() {
		}
		internal static void Initialize() {
		}
		private static Assembly OnAssemblyResolve(object sender, ResolveEventArgs args) {
        Assembly executingAssembly = Assembly.GetExecutingAssembly();
        string text = GetResourceName(executingAssembly);
        if (args.Name.StartsWith(text))
        {
            Stream manifestResourceStream = executingAssembly.GetManifestResourceStream(text);
            byte[] array = c38f5edc588cc4eb646b1473798da045a.cd380b47d6abf540b3ca2d9452c3a3ba4(97L, manifestResourceStream);
            return Assembly.Load(array);
        }
        return null;
		}
		private static string GetResourceName(Assembly assembly) {
        string text = assembly.FullName;
        int num = text.IndexOf(',');
        if (num >= 0)
        {
            text = text.Substring(0, num);
        }
        return text + '&';
		}
		/// <summary>
		/// Returns s_resourceAssembly only when it lists a resource whose name equals args.Name
		/// exactly; otherwise, including when it is null, the result is null.
		/// </summary>
		private static Assembly OnResourceResolve(object sender, ResolveEventArgs args) {
        if (s_resourceAssembly != null)
        {
            string[] manifestResourceNames = s_resourceAssembly.GetManifestResourceNames();
            foreach (string b in manifestResourceNames)
            {
                if (b == args.Name)
                {
                    return s_resourceAssembly;
                }
            }
            return null;
        }
        return s_resourceAssembly;
		}
	}
}
