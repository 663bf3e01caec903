// Stand-in for the hashed-name class that 005_CydeTra's A/EmbeddedAssemblyLoader.cs calls to unpack
// its embedded resource assembly (the class and its data are not in the sources). It decodes
// nothing: it refuses. EmbeddedAssemblyLoader is never initialised, so nothing reaches it.
namespace A
{
    internal static class c38f5edc588cc4eb646b1473798da045a
    {
        public static byte[] cd380b47d6abf540b3ca2d9452c3a3ba4(long key, System.IO.Stream stream)
            => throw new System.NotSupportedException("The embedded resource table is not in the sources.");
    }
}
