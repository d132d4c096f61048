using System;

namespace HashEncryption_Namespace {
    public class HashEncryption {
        public HashEncryption () {
        }

        public byte[] Convert2ByteArray (string strInput) {
            byte[] outputBytes;
            char[] strInputCharArray;
            byte[] bytesToHash;
            byte[] InputToByteArray;
            byte[] ReturnArray;

            System.Security.Cryptography.MD5CryptoServiceProvider x = new System.Security.Cryptography.MD5CryptoServiceProvider();

            strInputCharArray = strInput.ToCharArray();

            outputBytes = new byte[strInputCharArray.Length - 1 + 1];

            {
                int loopCount = outputBytes.Length - 1;
                for (int i = 0; i <= loopCount; i++) {
                    if (strInputCharArray[i] > 255) {
                        outputBytes = System.Text.Encoding.UTF8.GetBytes(strInput);
                        break;
                    }
                    outputBytes[i] = Convert.ToByte(strInputCharArray[i]);
                }
            }

            bytesToHash = outputBytes;
            InputToByteArray = x.ComputeHash(bytesToHash);

            ReturnArray = InputToByteArray;

            return ReturnArray;

        }

    }

}
