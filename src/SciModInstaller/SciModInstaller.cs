/*
 * Declares a public class whose only member is an empty parameterless constructor.
 */
using Microsoft.Win32;
using System.IO.Compression;

namespace SierraSciModInstaller
{
    public class SciModInstaller
    {
        public SciModInstaller() { }
    }
}
