using System;
using System.IO;

namespace Garretor.DispenserApp
{
    public static class EnvironmentHelper
    {
        /// <summary>Puts a folder of native libraries in front of this process's PATH.</summary>
        public static void SetEnvironmentVariableInProcess(string path)
        {
            var current = Environment.GetEnvironmentVariable("PATH") ?? "";
            Environment.SetEnvironmentVariable("PATH", path + Path.PathSeparator + current, EnvironmentVariableTarget.Process);
        }
    }
}
