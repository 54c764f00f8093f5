// Stand-in for the maker's helper-function library (ISisFunctions, also named DraviRioFunctions): size text and random strings.
using System;
using System.Globalization;
using System.Text;

namespace ISisFunctions
{
    public static class Bytes_To_KbMbGb
    {
        static readonly string[] Units = { "Bytes", "KB", "MB", "GB", "TB", "PB" };

        /// <summary>A byte count as text in the largest unit that keeps it at or above 1, e.g. "1.5 MB".</summary>
        public static string SetBytes(double bytes)
        {
            int u = 0;
            while (Math.Abs(bytes) >= 1024 && u < Units.Length - 1) { bytes /= 1024; u++; }
            return (u == 0 ? bytes.ToString("0", CultureInfo.InvariantCulture) : bytes.ToString("0.##", CultureInfo.InvariantCulture)) + " " + Units[u];
        }

        public static string SetBytes(string bytes)
        {
            return SetBytes(double.Parse(bytes, CultureInfo.InvariantCulture));
        }
    }

    public static class GenerateRandomString
    {
        const string Chars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789";
        static readonly Random Rnd = new Random();

        /// <summary>A random string of letters and digits of the given length.</summary>
        public static string RandomString10Chart(int length)
        {
            var sb = new StringBuilder(length);
            lock (Rnd)
                for (int i = 0; i < length; i++) sb.Append(Chars[Rnd.Next(Chars.Length)]);
            return sb.ToString();
        }
    }
}

namespace DraviRioFunctions
{
    public static class Bytes_To_KbMbGb
    {
        public static string SetBytes(double bytes) { return ISisFunctions.Bytes_To_KbMbGb.SetBytes(bytes); }
    }
}
