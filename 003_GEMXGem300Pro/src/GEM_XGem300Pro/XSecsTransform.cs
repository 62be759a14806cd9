/*
 * Converts arrays of signed and unsigned integers (2, 4 and 8 bytes) and of floats and doubles
 * into flat byte arrays, and back again. Each value takes a fixed number of bytes, with the most
 * significant byte first when the host is little-endian. Each encoder asks BitConverter for a
 * value's bytes and writes them in reverse order into the destination. Each decoder reverses the
 * bytes it reads back into a small buffer before BitConverter reads it. Encoders always write from
 * index 0. Decoders start reading at a caller-given offset.
 */
using System;
using System.Text;
using System.Data;

namespace GEM_XGem300Pro
{
    /// <summary>
    /// Has no fields, so one instance can serve any number of calls; every method works only on the
    /// arrays passed to it.
    /// </summary>
    class XSecsTransform
    {
        /// <summary>
        /// Writes nCnt shorts as 2-byte pairs; pbDest must hold at least nCnt*2 bytes or the
        /// indexer throws, and nCnt of zero writes nothing. Example: 0x1234 gives {0x34,0x12} from
        /// GetBytes on a little-endian host, stored as pbDest[0]=0x12, pbDest[1]=0x34.
        /// </summary>
        public void I2ToSecsByte(
                short[] pnSrc,                  //  Source Array. 
                ref byte[] pbDest,              //  Destination array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[2];
            // nCnt larger than pnSrc.Length throws on the read; only the first nCnt elements are
            // encoded.
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp = BitConverter.GetBytes(pnSrc[j]);
                // Low byte goes to the higher index, so -2 (0xFFFE) is stored as 0xFF then 0xFE.
                pbDest[j*2+1] = abTemp[0];
                pbDest[j*2]   = abTemp[1];
            }
        }

        /// <summary>
        /// Same scheme with 4 bytes per value: value j fills pbDest[j*4] to pbDest[j*4+3], e.g.
        /// 0x01020304 at j=1 becomes bytes 01 02 03 04 at indexes 4 to 7.
        /// </summary>
        public void I4ToSecsByte(
                int[] plSrc,                    //  Source Array.
                ref byte[] pbDest,              //  Destination array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[4];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp = BitConverter.GetBytes(plSrc[j]);
                // abTemp[0] is the least significant byte on a little-endian host, so it lands
                // last in the group.
                pbDest[j*4+3] = abTemp[0];
                pbDest[j*4+2] = abTemp[1];
                pbDest[j*4+1] = abTemp[2];
                pbDest[j*4]   = abTemp[3];
            }
        }

        /// <summary>
        /// 8 bytes per value: pbDest needs nCnt*8 bytes, and value j occupies pbDest[j*8] to
        /// pbDest[j*8+7].
        /// </summary>
        public void I8ToSecsByte(
                long[] plSrc,                   //  Source Array.
                ref byte[] pbDest,              //  Destination array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[8];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp = BitConverter.GetBytes(plSrc[j]);
                // The eight stores mirror GetBytes' indexes 0..7 onto destination slots 7..0.
                pbDest[j*8+7] = abTemp[0];
                pbDest[j*8+6] = abTemp[1];
                pbDest[j*8+5] = abTemp[2];
                pbDest[j*8+4] = abTemp[3];
                pbDest[j*8+3] = abTemp[4];
                pbDest[j*8+2] = abTemp[5];
                pbDest[j*8+1] = abTemp[6];
                pbDest[j*8]   = abTemp[7];
            }
        }

        /// <summary>
        /// Unsigned twin of I2ToSecsByte; 65535 becomes 0xFF 0xFF, the same bytes -1 yields there,
        /// so the type has to be known when decoding.
        /// </summary>
        public void U2ToSecsByte(
                ushort[] pwSrc,                 //  Source Array.
                ref byte[] pbDest,              //  Destination array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[2];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp = BitConverter.GetBytes(pwSrc[j]);
                pbDest[j*2+1] = abTemp[0];
                pbDest[j*2]   = abTemp[1];
            }
        }

        /// <summary>
        /// Unsigned 4-byte version; 1 becomes 00 00 00 01 at the group's start.
        /// </summary>
        public void U4ToSecsByte(
                uint[]  puSrc,                  //  Source Array.
                ref byte[] pbDest,              //  Destination array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[4];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp = BitConverter.GetBytes(puSrc[j]);
                pbDest[j*4+3] = abTemp[0];
                pbDest[j*4+2] = abTemp[1];
                pbDest[j*4+1] = abTemp[2];
                pbDest[j*4]   = abTemp[3];
            }
        }

        /// <summary>
        /// Unsigned 8-byte version, laid out like I8ToSecsByte.
        /// </summary>
        public void U8ToSecsByte(
                ulong[] puSrc,                  //  Source Array.
                ref byte[] pbDest,              //  Destination array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[8];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp = BitConverter.GetBytes(puSrc[j]);
                pbDest[j*8+7] = abTemp[0];
                pbDest[j*8+6] = abTemp[1];
                pbDest[j*8+5] = abTemp[2];
                pbDest[j*8+4] = abTemp[3];
                pbDest[j*8+3] = abTemp[4];
                pbDest[j*8+2] = abTemp[5];
                pbDest[j*8+1] = abTemp[6];
                pbDest[j*8]   = abTemp[7];
            }
        }

        /// <summary>
        /// Writes the IEEE 754 single-precision bit pattern of each float in 4 bytes, e.g. 1.0f
        /// (bits 0x3F800000) becomes 3F 80 00 00.
        /// </summary>
        public void F4ToSecsByte(
                float[] prSrc,                  //  Source Array.
                ref byte[] pbDest,              //  Destination array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[4];
            for(int j=0 ; j < nCnt ; j++) 
            {
                // GetBytes returns the raw bit pattern, so NaN and infinity pass through
                // unchanged.
                abTemp = BitConverter.GetBytes(prSrc[j]);
                pbDest[j*4+3] = abTemp[0];
                pbDest[j*4+2] = abTemp[1];
                pbDest[j*4+1] = abTemp[2];
                pbDest[j*4]   = abTemp[3];
            }
        }

        /// <summary>
        /// Double-precision version in 8 bytes per value; 1.0 becomes 3F F0 followed by six zero
        /// bytes.
        /// </summary>
        public void F8ToSecsByte(
                double[] prSrc,                 //  Source Array.
                ref byte[] pbDest,              //  Destination array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[8];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp = BitConverter.GetBytes(prSrc[j]);
                pbDest[j*8+7] = abTemp[0];
                pbDest[j*8+6] = abTemp[1];
                pbDest[j*8+5] = abTemp[2];
                pbDest[j*8+4] = abTemp[3];
                pbDest[j*8+3] = abTemp[4];
                pbDest[j*8+2] = abTemp[5];
                pbDest[j*8+1] = abTemp[6];
                pbDest[j*8]   = abTemp[7];
            }
        }

        /// <summary>
        /// Reads nCnt 2-byte shorts starting at pbSrc[nOffSet]; pbSrc needs nOffSet+nCnt*2 bytes
        /// and pnDest at least nCnt slots. The ref lets the callee write into the caller's array,
        /// which it fills element by element without replacing it.
        /// </summary>
        public void SecsByteToI2(
                byte[]  pbSrc,                  //  Source Array. 
                int     nOffSet,                //  Data Transmission Offset. 
                ref short[] pnDest,             //  Destination Array. 
                int     nCnt)                   // the Number of data. 
        {
            // One buffer is reused for every value; each pass overwrites all its bytes, so nothing
            // carries over between values.
            byte[]  abTemp = new byte[2];
            for(int j=0 ; j < nCnt ; j++) 
            {
                // The first source byte goes to the buffer's high index, undoing the reversal the
                // encoder applied.
                abTemp[1] = pbSrc[nOffSet + j*2 + 0];
                abTemp[0] = pbSrc[nOffSet + j*2 + 1];
                // Example: pbSrc {0xAA,0x01,0x02}, nOffSet 1 reads 0x01,0x02, the buffer becomes
                // {0x02,0x01} and yields 258.
                pnDest[j] = BitConverter.ToInt16(abTemp, 0);
            }
        }

        /// <summary>
        /// 4-byte signed version; bytes FF FF FF FE decode to -2 because the top bit carries the
        /// sign.
        /// </summary>
        public void SecsByteToI4(
                byte[]  pbSrc,                  //  Source Array. 
                int     nOffSet,                //  Data Transmission Offset. 
                ref int[] plDest,               //  Destination Array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[4];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp[3] = pbSrc[nOffSet + j*4 + 0];
                abTemp[2] = pbSrc[nOffSet + j*4 + 1];
                abTemp[1] = pbSrc[nOffSet + j*4 + 2];
                abTemp[0] = pbSrc[nOffSet + j*4 + 3];
                plDest[j] = BitConverter.ToInt32(abTemp, 0);
            }
        }

        /// <summary>
        /// 8-byte signed version; value j is read from pbSrc[nOffSet+j*8] through
        /// pbSrc[nOffSet+j*8+7].
        /// </summary>
        public void SecsByteToI8(
                byte[]  pbSrc,                  //  Source Array. 
                int     nOffSet,                //  Data Transmission Offset. 
                ref long[] plDest,              //  Destination Array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[8];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp[7] = pbSrc[nOffSet + j*8 + 0];
                abTemp[6] = pbSrc[nOffSet + j*8 + 1];
                abTemp[5] = pbSrc[nOffSet + j*8 + 2];
                abTemp[4] = pbSrc[nOffSet + j*8 + 3];
                abTemp[3] = pbSrc[nOffSet + j*8 + 4];
                abTemp[2] = pbSrc[nOffSet + j*8 + 5];
                abTemp[1] = pbSrc[nOffSet + j*8 + 6];
                abTemp[0] = pbSrc[nOffSet + j*8 + 7];
                plDest[j] = BitConverter.ToInt64(abTemp, 0);
            }
        }

        /// <summary>
        /// Unsigned 2-byte version; FF FF decodes to 65535 here, where SecsByteToI2 gives -1.
        /// </summary>
        public void SecsByteToU2(
                byte[]  pbSrc,                  //  Source Array. 
                int     nOffSet,                //  Data Transmission Offset. 
                ref ushort[] pwDest,            //  Destination Array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[] abTemp = new byte[2];
            for(int j=0 ; j < nCnt ; j++) 
            {
                // Same reversal as SecsByteToI2; only the final BitConverter call differs.
                abTemp[1] = pbSrc[nOffSet + j*2 + 0];
                abTemp[0] = pbSrc[nOffSet + j*2 + 1];
                pwDest[j] = BitConverter.ToUInt16(abTemp, 0);
            }
        }

        /// <summary>
        /// Unsigned 4-byte version; a short source array or too small puDest throws partway,
        /// leaving earlier elements already written.
        /// </summary>
        public void SecsByteToU4(
                byte[]  pbSrc,                  //  Source Array. 
                int     nOffSet,                //  Data Transmission Offset. 
                ref uint[] puDest,              //  Destination Array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp= new byte[4];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp[3] = pbSrc[nOffSet + j*4 + 0];
                abTemp[2] = pbSrc[nOffSet + j*4 + 1];
                abTemp[1] = pbSrc[nOffSet + j*4 + 2];
                abTemp[0] = pbSrc[nOffSet + j*4 + 3];
                puDest[j] = BitConverter.ToUInt32(abTemp, 0);
            }
        }

        /// <summary>
        /// Unsigned 8-byte version with the same offset arithmetic as SecsByteToI8.
        /// </summary>
        public void SecsByteToU8(
                byte[]  pbSrc,                  //  Source Array. 
                int     nOffSet,                //  Data Transmission Offset. 
                ref ulong[] puDest,             //  Destination Array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[8];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp[7] = pbSrc[nOffSet + j*8 + 0];
                abTemp[6] = pbSrc[nOffSet + j*8 + 1];
                abTemp[5] = pbSrc[nOffSet + j*8 + 2];
                abTemp[4] = pbSrc[nOffSet + j*8 + 3];
                abTemp[3] = pbSrc[nOffSet + j*8 + 4];
                abTemp[2] = pbSrc[nOffSet + j*8 + 5];
                abTemp[1] = pbSrc[nOffSet + j*8 + 6];
                abTemp[0] = pbSrc[nOffSet + j*8 + 7];
                puDest[j] = BitConverter.ToUInt64(abTemp, 0);
            }
        }

        /// <summary>
        /// Rebuilds floats from 4-byte groups; 3F 80 00 00 gives 1.0f.
        /// </summary>
        public void SecsByteToF4(
                byte[]  pbSrc,                  //  Source Array. 
                int     nOffSet,                //  Data Transmission Offset. 
                ref float[] prDest,             //  Destination Array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[4];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp[3] = pbSrc[nOffSet + j*4 + 0];
                abTemp[2] = pbSrc[nOffSet + j*4 + 1];
                abTemp[1] = pbSrc[nOffSet + j*4 + 2];
                abTemp[0] = pbSrc[nOffSet + j*4 + 3];
                // ToSingle reads the reordered bit pattern directly, so any 4 bytes give a value,
                // including NaN patterns.
                prDest[j] = BitConverter.ToSingle(abTemp, 0);
            }
        }

        /// <summary>
        /// Rebuilds doubles from 8-byte groups, the inverse of F8ToSecsByte.
        /// </summary>
        public void SecsByteToF8(
                byte[]  pbSrc,                  //  Source Array. 
                int     nOffSet,                //  Data Transmission Offset. 
                ref double[] prDest,            //  Destination Array. 
                int     nCnt)                   // the Number of data. 
        {
            byte[]  abTemp = new byte[8];
            for(int j=0 ; j < nCnt ; j++) 
            {
                abTemp[7] = pbSrc[nOffSet + j*8 + 0];
                abTemp[6] = pbSrc[nOffSet + j*8 + 1];
                abTemp[5] = pbSrc[nOffSet + j*8 + 2];
                abTemp[4] = pbSrc[nOffSet + j*8 + 3];
                abTemp[3] = pbSrc[nOffSet + j*8 + 4];
                abTemp[2] = pbSrc[nOffSet + j*8 + 5];
                abTemp[1] = pbSrc[nOffSet + j*8 + 6];
                abTemp[0] = pbSrc[nOffSet + j*8 + 7];
                // A round trip through F8ToSecsByte and this method returns the same bits for each
                // double.
                prDest[j] = BitConverter.ToDouble(abTemp, 0);
            }
        }
    }
}
