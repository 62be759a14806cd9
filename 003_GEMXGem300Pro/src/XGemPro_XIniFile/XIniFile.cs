/*
 * Reads and writes Windows INI files through the kernel32 private-profile functions. XIniAPI
 * declares those functions, and XIniFile keeps one file path and an open flag. Open requires the
 * file to exist. It then makes sure the key Initialize in section "INI File" reads true, writing
 * it if needed. If that write fails, it closes again. Most read and write methods return a failure
 * value while no file is open, and booleans are stored as the text true or false.
 */
using System;
using System.Text;
using System.Runtime.InteropServices;
using System.IO;

namespace XGemPro_XIniFile
{
    /// <summary>
    /// P/Invoke declarations for the Win32 profile functions; each call opens the file named by its
    /// last argument.
    /// </summary>
    class XIniAPI
    {
        [DllImport("kernel32")]
        public static extern bool WritePrivateProfileString(string lpAppName, string lpKeyName, string lpString, string lpFileName);

        [DllImport("kernel32")]
        public static extern uint GetPrivateProfileInt(string lpAppName, string lpKeyName, int nDefault, string lpFileName);

        [DllImport("kernel32")]
        public static extern int GetPrivateProfileString(string lpAppName, string lpKeyName, string lpDefault, StringBuilder lpReturnedString, int nSize, string lpFileName);
    }
   
    /// <summary>
    /// Dispose is empty, so Close is the only call that resets the path and open flag.
    /// </summary>
    class XIniFile:IDisposable
    {
        private bool m_fIni;
        private string m_sIni;

        public XIniFile()
        {
            m_fIni = false;
            m_sIni = "";
        }

        public bool Close()
        {
            m_fIni = false;
            m_sIni = "";

            return true;
        }

        public bool Open(string sIni)
        {
            string sCheckSection = "INI File";
            string sCheckKey = "Initialize";
            bool fCheck = false;

            // Reopening first discards the previous path through Close.
            if (m_fIni)
            {
                Close();
            }

            m_fIni = true;
            m_sIni = sIni;

            if (CheckFile(m_sIni) == false)
            {
                return false;
            }

            // A missing key or any value other than true leads to writing the key as true. The
            // open succeeds only if the key already read true or the write worked.
            fCheck = ReadBool(sCheckSection, sCheckKey, false);
            if (fCheck == false)
            {
                fCheck = WriteBool(sCheckSection, sCheckKey, true);
                if (fCheck == false)
                {
                    Close();
                }
            }
            // Returns the open flag, which is false when the marker write failed and Close ran.
            return m_fIni;
        }

        public bool CheckFile(string sPath)
        {
            bool fCheck = false;


            fCheck = File.Exists(sPath);

            return fCheck;
        }

        public bool ReadBool(string sSection, string sKey, bool fDefault)
        {
            string sDefault = "";
            string sValue = "";
            // The buffer holds 64 characters, so the API truncates longer values, which then
            // cannot equal "true".
            StringBuilder sBuilder = new StringBuilder(64);
            // The default is passed as text so that a missing key reads back as "true" or "false"
            // and maps to fDefault.
            if (fDefault)
            {
                sDefault = "true";
            }
            else
            {
                sDefault = "false";
            }

            XIniAPI.GetPrivateProfileString(
                            sSection,
                            sKey,
                            sDefault,
                            sBuilder,
                            64,
                            m_sIni
                            );

            sValue = sBuilder.ToString();
            // Only "true" and "TRUE" count; "True", "1" or "yes" all give false.
            if (sValue == "true" || sValue == "TRUE")
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        public bool WriteBool(string sSection, string sKey, bool fValue)
        {
            string sValue = "";
            bool fCheck = false;
            if (m_fIni == false)
            {
                return false;
            }

            if (fValue)
            {
                sValue = "true";
            }
            else
            {
                sValue = "false";
            }

            fCheck = XIniAPI.WritePrivateProfileString(
                                sSection,
                                sKey,
                                sValue,
                                m_sIni
                                );
            return fCheck;
        }

        /// <summary>
        /// Returns -1 when no file is open, which cannot be told apart from a stored value of -1.
        /// </summary>
        public int ReadInteger(string sSection, string sKey, uint nDefault)
        {
            uint nReadRet = 0;
            if (m_fIni == false)
            {
                return -1;
            }

            // GetPrivateProfileInt returns the default when the key is missing; the uint default
            // is cast to int for the call and the uint result is cast back to int below.
            nReadRet = XIniAPI.GetPrivateProfileInt(
                                sSection,
                                sKey,
                                (int)nDefault,
                                m_sIni
                                );

            return (int)nReadRet;
        }

        public string ReadString(string sSection, string sKey, string sDefault)
        {
            string sReadRet = "";


            // Values longer than the 2048-character buffer are cut off by the API.
            StringBuilder sBuilder = new StringBuilder(2048);

            if (m_fIni == false)
            {
                // When no file is open, an empty string is returned and sDefault is not used.
                return "";
            }

            XIniAPI.GetPrivateProfileString(
                            sSection,
                            sKey,
                            sDefault,
                            sBuilder,
                            2048,
                            m_sIni
                            );

            sReadRet = sBuilder.ToString();

            return sReadRet;
        }

        public bool WriteInteger(string sSection, string sKey, int nValue)
        {
            string sValue = "";
            string sWrite = "";
            bool fCheck = false;

            if (m_fIni == false)
            {
                return false;
            }

            sWrite = nValue.ToString();

            // Negative values are stored as "0", so writing -5 and reading it back gives 0.
            if (nValue < 0)
            {
                sValue = "0";
            }
            else
            {
                sValue = sWrite;
            }

            fCheck = XIniAPI.WritePrivateProfileString(
                                sSection,
                                sKey,
                                sValue,
                                m_sIni
                                );

            return fCheck;
        }

        public bool WriteString(string sSection, string sKey, string sValue)
        {
            string sWrite = "";
            bool fCheck = false;

            if (m_fIni == false)
            {
                return false;
            }

            sWrite = sValue;

            // Passes sValue as given to WritePrivateProfileString and returns that call's success
            // flag.
            fCheck = XIniAPI.WritePrivateProfileString(
                                sSection,
                                sKey,
                                sWrite,
                                m_sIni
                
            );

            return fCheck;
        }

        void IDisposable.Dispose()
        {
        }
    }
}
