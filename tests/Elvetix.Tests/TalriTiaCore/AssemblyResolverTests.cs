/*
 * Compiles a tiny assembly into a nested folder under a temp directory and confirms the runtime
 * cannot load it by name. It then loads the same name again while an AssemblyResolver searches
 * that folder tree.
 */
using System;
using System.CodeDom.Compiler;
using System.IO;
using System.Reflection;
using Microsoft.CSharp;
using TalriTia.Core.Reflection;
using Xunit;

namespace Elvetix.Tests.TalriTiaCore
{
    public class AssemblyResolverTests
    {
        [Fact]
        public void ResolvesAnAssemblyFromAProbingPath()
        {
            // A GUID in the name makes each run's assembly name unique, so no earlier load can
            // satisfy it.
            string name = "ProbeLib" + Guid.NewGuid().ToString("N");
            string dir = Path.Combine(Path.GetTempPath(), name);
            string sub = Directory.CreateDirectory(Path.Combine(dir, "plugins", "nested")).FullName;
            var options = new CompilerParameters { OutputAssembly = Path.Combine(sub, name + ".dll"), GenerateInMemory = false };
            CompilerResults results = new CSharpCodeProvider().CompileAssemblyFromSource(options, "public class Probe { public static int Answer() { return 42; } }");
            Assert.False(results.Errors.HasErrors, "could not compile the probe assembly");
            string fullName = name + ", Version=0.0.0.0, Culture=neutral, PublicKeyToken=null";

            Assert.Throws<FileNotFoundException>(() => Assembly.Load(fullName));
            using (var resolver = new AssemblyResolver())
            {
                // The probing path is the plugins folder searched with AllDirectories, so the file
                // two levels down, in plugins/nested, is still found.
                resolver.AdditionalProbingPaths.Add(new PathSearchData(Path.Combine(dir, "plugins"), SearchOption.AllDirectories));
                Assembly loaded = Assembly.Load(fullName);
                // The Location shows the resolver loaded the file from the compiled output path.
                Assert.Equal(options.OutputAssembly, loaded.Location);
                Assert.Equal(42, loaded.GetType("Probe").GetMethod("Answer").Invoke(null, null));
            }
        }
    }
}
