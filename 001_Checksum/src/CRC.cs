/*
 * Computes a CRC-32 checksum of a file's bytes and returns it as uppercase hexadecimal text.
 * Get_CRC wraps the path in a FileInfo, and the static ComputeCRC reads the whole file into one
 * buffer and passes it to a new CRC instance. That instance's ComputeCRC rebuilds the 256-entry
 * lookup table through Init on every call before it processes the buffer.
 */
namespace Checksum
{
    public class CRC
    {

        /// <summary>
        /// Init fills this with the CRC of each byte value 0 to 255, so the main loop needs one
        /// table lookup per input byte.
        /// </summary>
        protected ulong[] crc32Table;
        public static string Get_CRC(string Filepath)
        {
            System.IO.FileInfo @file;
            @file = new System.IO.FileInfo(Filepath);
            return ComputeCRC(@file);
        }

        public static string CRC_Confirmation_ID(string SH_Confirmation)
        {
            if (SH_Confirmation == "CRC Checked & Authorizer Pass=True")
            {
                return "APP_Authentication CRC CHECK0002";
            }
            else
                return "";
        }

        public static bool Test_Connection()
        {
            return true;
        }
        private static string ComputeCRC(System.IO.FileInfo file)
        {
            System.IO.FileStream fs;
            string CRC_value = "";
            try
            {

                fs = file.OpenRead();
                int filelength = (int)file.Length;
                byte[] buffer = new byte[(int)filelength];
                fs.Read(buffer, 0, filelength);
                fs.Close();
                fs = null;
                CRC crc = new CRC();
                // The "X" format drops leading zeros, so a CRC of 0x0000ABCD becomes "ABCD".
                CRC_value = crc.ComputeCRC(ref buffer).ToString("X");
            }
            catch
            {
                // Any failure while opening or reading the file gives "N/A" instead of an
                // exception.
                CRC_value = "N/A";
            }
            return CRC_value;

        }



        //http://snippets.dzone.com/posts/show/3686
        //Polynomial: 0x04C11DB7
        #region PrivateMethods
        #region ComputeCRC
        private ulong ComputeCRC(ref byte[] buffer)
        {
            this.Init();
            // The register starts as all ones and the final XOR inverts it, so an empty buffer
            // gives 0xFFFFFFFF ^ 0xFFFFFFFF = 0, which formats as "0".
            ulong lngCRC = 0xFFFFFFFF;
            ulong buflength = (ulong)buffer.Length;
            ulong Index = 0;

            while (Index < buflength)
            {
                // The register's low byte XORed with the data byte selects the table entry, and
                // the shift on the next line discards that low byte.
                ulong lookupIndex = lngCRC & 0xFF;
                lookupIndex = lookupIndex ^ buffer[Index];
                lngCRC = lngCRC >> 8;
                lngCRC = lngCRC ^ crc32Table[lookupIndex];
                Index += 1;
            }
            return lngCRC ^ 0xFFFFFFFF;
        }
        #endregion

        #region Init

        protected void Init()
        {
            crc32Table = new ulong[256];
            int i;
            ulong dwCRC;
            for (i = 0; i <= 255; i++)
            {
                dwCRC = (ulong)i;
                for (int j = 8; j >= 1; j += -1)
                {
                    if ((dwCRC & 1) == 1)
                    {
                        // 0xEDB88320 is 0x04C11DB7 with its bits reversed, which suits processing
                        // each byte's least significant bit first.
                        dwCRC = (dwCRC >> 1) ^ 0xEDB88320;
                    }
                    else
                    {
                        dwCRC >>= 1;
                    }
                }
                crc32Table[i] = dwCRC;
            }
        }

        #endregion

        #region Reflect
        /// <summary>
        /// Returns the lowest ch bits of r in reverse order, so r = 0b011 with ch = 3 gives 0b110.
        /// </summary>
        protected ulong Reflect(ulong r, byte ch)
        {
            ulong t = 0;

            for (int i = 1; i <= ch; i++)
            {
                if ((r & 1) == 1)
                {
                    t |= 1ul << (ch - i);
                }
                r >>= 1;
            }
            return t;
        }
        #endregion
        #endregion
    }
}
