/*
 * Hashes a string with MD5 and returns the 16-byte digest, first turning each character into one
 * byte unless any character is above 255.
 */
using System;

namespace HashEncryption_Namespace {
    public class HashEncryption {
        public HashEncryption () {
        }

        public byte[] Convert2ByteArray (string strInput) {
            byte[] outputBytes;
            char[] strInputCharArray;

            System.Security.Cryptography.MD5CryptoServiceProvider md5 = new System.Security.Cryptography.MD5CryptoServiceProvider();

            strInputCharArray = strInput.ToCharArray();

            outputBytes = new byte[strInputCharArray.Length];

            for (int i = 0; i < strInputCharArray.Length; i++) {
                // Any character above 255 re-encodes the whole string as UTF-8, replacing the
                // bytes already written, so "é" alone hashes as the single byte 0xE9.
                if (strInputCharArray[i] > 255) {
                    outputBytes = System.Text.Encoding.UTF8.GetBytes(strInput);
                    break;
                }
                outputBytes[i] = Convert.ToByte(strInputCharArray[i]);
            }

            return md5.ComputeHash(outputBytes);

        }

    }

}
