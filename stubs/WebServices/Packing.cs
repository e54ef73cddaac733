// Stand-in for the maker's web services: the packing of their payloads, the wire format the clients use
// (TextSupporter/EncryptionSupporter of the common library, PackingSupporter of the client library): values joined
// with Chr(244), as UTF-16 text, gzip-compressed, each byte shifted up by one.
using System;
using System.IO;
using System.IO.Compression;
using System.Text;

namespace WebServices
{
    internal static class Packing
    {
        private const char Separator = (char)244;

        // The middle letter of a packed Boolean that the client reads as True (PackingSupporter.ei).
        private const string TrueMarker = "1";

        public static byte[] Encrypt(byte[] bytes)
        {
            var output = new MemoryStream();
            using (var zip = new GZipStream(output, CompressionMode.Compress, true))
                zip.Write(bytes, 0, bytes.Length);
            byte[] result = output.ToArray();
            for (int i = 0; i < result.Length; i++) result[i] = unchecked((byte)(result[i] + 1));
            return result;
        }

        public static byte[] Decrypt(byte[] bytes)
        {
            var shifted = new byte[bytes.Length];
            for (int i = 0; i < bytes.Length; i++) shifted[i] = unchecked((byte)(bytes[i] - 1));
            var output = new MemoryStream();
            using (var zip = new GZipStream(new MemoryStream(shifted), CompressionMode.Decompress))
                zip.CopyTo(output);
            return output.ToArray();
        }

        public static byte[] Pack(params string[] values) => Encrypt(Encoding.Unicode.GetBytes(string.Join(Separator, values)));

        public static string Unpack(byte[] bytes) => bytes == null ? null : Encoding.Unicode.GetString(Decrypt(bytes));

        public static string[] UnpackArray(byte[] bytes) => Unpack(bytes).Split(Separator);

        public static Guid UnpackGuid(byte[] bytes) => Guid.Parse(Unpack(bytes));

        // A Boolean travels as one letter between two equal runs of random letters.
        public static byte[] PackBoolean(bool value)
        {
            var random = new Random();
            int padding = random.Next(25, 40);
            var text = new StringBuilder();
            for (int i = 0; i < 2 * padding; i++) text.Append((char)random.Next(65, 122));
            text.Insert(padding, value ? TrueMarker : "0");
            return Pack(text.ToString());
        }

        // The client's own Boolean packing (PackingSupporter.ed and PackToBytes_Boolean) hides "T" or "F".
        public static bool UnpackBoolean(byte[] bytes)
        {
            string text = Unpack(bytes);
            return text[(text.Length - 1) / 2] == 'T';
        }
    }
}
