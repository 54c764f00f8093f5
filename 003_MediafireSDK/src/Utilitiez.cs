/*
 * Holds the enums that typed response fields and API options use, plus three static helpers. One
 * builds a URL query string from a parameter dictionary, one derives an uppercase hex SHA-1
 * signature from credentials and application keys, and one generates random lowercase-alphanumeric
 * strings. The helpers share no state and can be called in any order.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace MediafireSDK
{
    public class Utilitiez
    {
        /// <summary>
        /// The argument of IAccount.GetActionToken; declaration order gives image the value 0 and
        /// upload the value 1.
        /// </summary>
        public enum ActionTypeEnum
        {
            image,
            upload
        }

        /// <summary>
        /// File or Folder
        /// </summary>
        public enum FileOrFolderEnum
        {
            folder,
            file
        }

        /// <summary>
        /// Files Filter
        /// </summary>
        public enum FilesFilterEnum
        {
            all,

            /// <summary>
            /// The @ lets the C# keywords public and private serve as member names; the names
            /// themselves carry no @.
            /// </summary>
            @public,

            @private,

            image,

            video,

            audio,

            document,

            other,

            spreadsheet,

            presentation,

            application,

            archive,

            data,

            development
        }

        /// <summary>
        /// Files / Folders
        /// </summary>
        public enum FilesFoldersEnum
        {
            folders,
            files
        }

        public enum FilesOrderByEnum
        {
            name,
            created,
            size,
            downloads
        }

        /// <summary>
        /// Folders Filter
        /// </summary>
        public enum FoldersFilterEnum
        {
            @public,

            @private
        }

        public enum FoldersOrderByEnum
        {
            name,

            created
        }

        public enum IfAlreadyExist
        {
            skip,
            keep,
            replace
        }

        public enum ImageResizeEnum
        {
            /// <summary>
            /// Leading underscores are needed because identifiers can't start with a digit; each
            /// name reads width x height, for example _800x600.
            /// </summary>
            _32x32,

            _107x80,

            _191x145,

            _335x251,

            _515x386,

            _800x600,

            _1024x786,

            _1280x800,

            _1600x1200,

            _1680x1050
        }

        /// <summary>
        /// Link Types
        /// </summary>
        public enum LinkTypeEnum
        {
            view,
            edit,
            normal_download,
            direct_download,
            one_time,
            listen,
            watch,
            streaming
        }

        /// <summary>
        /// Privacy
        /// </summary>
        public enum PrivacyEnum
        {
            @public,

            @private
        }

        public enum SortEnum
        {
            asc,
            desc
        }

        /// <summary>
        /// The type of the result field in error and status replies; the server's text must match a
        /// member for deserialization to succeed.
        /// </summary>
        public enum StatusJSONEnum
        {
            Success,
            Error
        }

        /// <summary>
        /// Tells IFile.Update how to treat its object argument: as a path, a Stream, a byte array
        /// or a string.
        /// </summary>
        public enum UploadTypes
        {
            FilePath,
            Stream,
            BytesArry,
            String
        }


        /// <summary>
        /// Convert Dictionary<string,object> to QueryString
        /// </summary>
        /// <param name="parameters"></param>
        /// <returns></returns>
        public static string AsQueryString(Dictionary<string, object> parameters)
        {
            // An empty dictionary gives an empty string rather than a lone "?", and a null
            // dictionary throws from Any.
            if (!parameters.Any())
                return string.Empty;

            var sb = new StringBuilder("?");
            var separator = string.Empty;
            // Entries whose value prints as empty are skipped, and every value must be non-null
            // because ToString is called; if all entries are skipped, the result is just "?".
            foreach (var parameter in parameters.Where(P => !string.IsNullOrEmpty(P.Value.ToString())))
            {
                // Keys and values are URL-encoded, so {"q":"a b","n":2} becomes "?q=a+b&n=2"; the
                // separator is empty before the first pair and "&" after it.
                sb.AppendFormat("{0}{1}={2}", separator, System.Net.WebUtility.UrlEncode(parameter.Key), System.Net.WebUtility.UrlEncode(parameter.Value.ToString()));
                separator = "&";
            }
            return sb.ToString();
        }

        /// <summary>
        /// Generate Sign
        /// </summary>
        /// <param name="Email"></param>
        /// <param name="Password"></param>
        /// <returns></returns>
        public static string Signature(string Email, string Password)
        {
            string app_id = "YOUR_APP_ID";
            string api_key = "YOUR_API_KEY";

            // Concatenates email, password, application id and key with no delimiters before
            // hashing.
            string sigKeyVar = Email + Password + app_id + api_key;
            using (var sha1 = new System.Security.Cryptography.SHA1Managed())
            {
                // SHA-1 over the UTF-8 bytes yields 20 bytes.
                var hash = sha1.ComputeHash(Encoding.UTF8.GetBytes(sigKeyVar));
                var sb = new StringBuilder();

                // Each byte becomes two uppercase hex digits, so the signature is always 40
                // characters.
                foreach (byte b in hash)
                    sb.Append(b.ToString("X2"));

                sigKeyVar = sb.ToString();
            }

            return sigKeyVar;
        }

        /// <summary>
        /// Random String 
        /// </summary>
        /// <param name="length"></param>
        /// <returns></returns>
        public static string RandomStr10Chr(int length)
        {
            const string chars = "abcdefghijklmnopqrstuvwxyz0123456789";
            // Draws one random byte per output character, so the result has exactly length
            // characters, not a fixed ten.
            var RandomBytes = new byte[length];
            using (var rng = new System.Security.Cryptography.RNGCryptoServiceProvider())
                rng.GetBytes(RandomBytes);
            // Each byte is reduced modulo 36 into the alphabet, so 37 maps to 'b' and 200 to 'u';
            // a length of 0 gives an empty string.
            return new string(RandomBytes.Select(b => chars[b % chars.Length]).ToArray());
        }

    }
}
