// Stand-in for TpaSpa.ClassLibraries.TpaIni, the maker's settings library (not in this repository).
// It reads a plain ini file ([SECTION] lines, KEY=VALUE lines, ";" comment lines) whose path
// is the TPA_INI environment variable; sections and keys match without regard to case. The report
// folder is [DIRECTORIES] Report of that file, else the system's temporary folder.
using System;
using System.IO;

namespace TpaSpa.ClassLibraries
{
    public static class TpaIni
    {
        public static string GetIniStringInSection(string section, string key, string default_value)
        {
            string ini_file = Environment.GetEnvironmentVariable("TPA_INI");
            if (string.IsNullOrEmpty(ini_file) || !File.Exists(ini_file)) return default_value;

            string current_section = null;
            foreach (string raw_line in File.ReadAllLines(ini_file))
            {
                string line = raw_line.Trim();
                int equals = line.IndexOf('=');
                if (line.StartsWith("[") && line.EndsWith("]"))
                    current_section = line.Substring(1, line.Length - 2).Trim();
                else if (equals > 0 && string.Equals(current_section, section, StringComparison.OrdinalIgnoreCase)
                    && string.Equals(line.Substring(0, equals).Trim(), key, StringComparison.OrdinalIgnoreCase))
                    return line.Substring(equals + 1).Trim();
            }
            return default_value;
        }

        /// <summary>
        /// The report folder, always ending with a separator so a file name can be appended.
        /// </summary>
        public static string GetDirReport()
        {
            string dir = GetIniStringInSection("DIRECTORIES", "Report", Path.GetTempPath());
            return dir.EndsWith(Path.DirectorySeparatorChar.ToString()) ? dir : dir + Path.DirectorySeparatorChar;
        }
    }
}
