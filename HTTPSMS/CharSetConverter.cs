/*
 * Converts text between a character string and GSM 7-bit codes, using two static lookup tables of
 * "XX:YY" hex pairs that the constructor fills once and that every instance shares. convertToGSM
 * sends each character that is not an ASCII letter or digit through getGSMReplacementCharacter and
 * then getUnicodeReplacementCharacter, and writes the result as percent-escaped hex codes.
 * convertToASCII goes the other way: it takes GSM code bytes and returns hex text, two uppercase
 * digits per decoded character. It finds matches by reverse lookups on the same tables. An
 * instance must be constructed before either conversion, because the tables are empty until then.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Text.RegularExpressions;

namespace HTTPSMS
{
    /// <summary>
    /// Both tables are static, so the first constructor call fills them for every later instance;
    /// lookups scan them linearly and take the first entry that matches.
    /// </summary>
    class CharSetConverter
    {
        /*************************************************************************/
        // Sorted list of matching ASCII and GSM characters
        // Format: ASCII:GSM
        static List<string> gsmConChar = new List<string>();
        // Sorted list of characters that need the GSM escape sequence
        // Format: character:GSM extension code
        static List<string> uniCodeChar = new List<string>();
        /// <summary>
        /// Fills the two shared tables and sorts them, but only while gsmConChar is still empty, so
        /// further instances add no duplicate entries.
        /// </summary>
        public CharSetConverter()
        {
            if (gsmConChar.Count == 0)
            {
                // Each entry is a two-digit character code, a colon, and a two-digit GSM code, all
                // in uppercase hex; for example "40:00" sends character 0x40 to GSM code 00 and
                // back.
                gsmConChar.Add("40:00"); gsmConChar.Add("A3:01"); gsmConChar.Add("24:02"); gsmConChar.Add("A5:03");
                gsmConChar.Add("E8:04"); gsmConChar.Add("E9:05"); gsmConChar.Add("F9:06"); gsmConChar.Add("EC:07"); gsmConChar.Add("F2:08"); gsmConChar.Add("C7:09");
                gsmConChar.Add("0A:0A"); gsmConChar.Add("D8:0B"); gsmConChar.Add("F8:0C"); gsmConChar.Add("0D:0D"); gsmConChar.Add("C5:0E");
                gsmConChar.Add("E5:0F"); gsmConChar.Add("10:10"); gsmConChar.Add("5F:11"); gsmConChar.Add("12:12"); gsmConChar.Add("13:13"); gsmConChar.Add("14:14");
                gsmConChar.Add("15:15"); gsmConChar.Add("16:16"); gsmConChar.Add("17:17"); gsmConChar.Add("18:18"); gsmConChar.Add("19:19"); gsmConChar.Add("1A:1A");
                gsmConChar.Add("C6:1C"); gsmConChar.Add("E6:1D"); gsmConChar.Add("DF:1E"); gsmConChar.Add("C9:1F");  gsmConChar.Add("20:20"); gsmConChar.Add("21:21");
                gsmConChar.Add("22:22"); gsmConChar.Add("23:23"); gsmConChar.Add("25:25"); gsmConChar.Add("26:26"); gsmConChar.Add("27:27"); gsmConChar.Add("28:28");
                gsmConChar.Add("29:29"); gsmConChar.Add("2A:2A"); gsmConChar.Add("2B:2B"); gsmConChar.Add("2C:2C"); gsmConChar.Add("2D:2D"); gsmConChar.Add("2E:2E");
                gsmConChar.Add("2F:2F"); gsmConChar.Add("30:30"); gsmConChar.Add("31:31"); gsmConChar.Add("32:32"); gsmConChar.Add("33:33"); gsmConChar.Add("34:34");
                gsmConChar.Add("35:35"); gsmConChar.Add("36:36"); gsmConChar.Add("37:37"); gsmConChar.Add("38:38"); gsmConChar.Add("39:39"); gsmConChar.Add("3A:3A"); 
                gsmConChar.Add("3B:3B"); gsmConChar.Add("3C:3C"); gsmConChar.Add("3D:3D"); gsmConChar.Add("3E:3E"); gsmConChar.Add("3F:3F"); gsmConChar.Add("A1:40");
                gsmConChar.Add("41:41"); gsmConChar.Add("42:42"); gsmConChar.Add("43:43"); gsmConChar.Add("44:44"); gsmConChar.Add("45:45"); gsmConChar.Add("46:46");
                gsmConChar.Add("47:47"); gsmConChar.Add("48:48"); gsmConChar.Add("49:49"); gsmConChar.Add("4A:4A"); gsmConChar.Add("4B:4B"); gsmConChar.Add("4C:4C");
                gsmConChar.Add("4D:4D"); gsmConChar.Add("4E:4E"); gsmConChar.Add("4F:4F"); gsmConChar.Add("50:50"); gsmConChar.Add("51:51"); gsmConChar.Add("52:52");
                gsmConChar.Add("53:53"); gsmConChar.Add("54:54"); gsmConChar.Add("55:55"); gsmConChar.Add("56:56"); gsmConChar.Add("57:57"); gsmConChar.Add("58:58");
                gsmConChar.Add("59:59"); gsmConChar.Add("5A:5A"); gsmConChar.Add("C4:5B"); gsmConChar.Add("D6:5C"); gsmConChar.Add("D1:5D"); gsmConChar.Add("DC:5E");
                gsmConChar.Add("A7:5F"); gsmConChar.Add("BF:60"); gsmConChar.Add("61:61"); gsmConChar.Add("62:62"); gsmConChar.Add("63:63"); gsmConChar.Add("64:64");
                gsmConChar.Add("65:65"); gsmConChar.Add("66:66"); gsmConChar.Add("67:67"); gsmConChar.Add("68:68"); gsmConChar.Add("69:69"); gsmConChar.Add("6A:6A");
                gsmConChar.Add("6B:6B"); gsmConChar.Add("6C:6C"); gsmConChar.Add("6D:6D"); gsmConChar.Add("6E:6E"); gsmConChar.Add("6F:6F"); gsmConChar.Add("70:70");
                gsmConChar.Add("71:71"); gsmConChar.Add("72:72"); gsmConChar.Add("73:73"); gsmConChar.Add("74:74"); gsmConChar.Add("75:75"); gsmConChar.Add("76:76");
                gsmConChar.Add("77:77"); gsmConChar.Add("78:78"); gsmConChar.Add("79:79"); gsmConChar.Add("EA:65"); gsmConChar.Add("7A:7A"); gsmConChar.Add("E4:7B");
                gsmConChar.Add("F6:7C"); gsmConChar.Add("F1:7D"); gsmConChar.Add("FC:7E"); gsmConChar.Add("E0:7F");

                // Escape-table entries map a character code to the byte that follows the GSM
                // escape 1B; for example "5B:3C" encodes character 0x5B as 1B 3C.
                uniCodeChar.Add("5B:3C"); uniCodeChar.Add("5C:2F"); uniCodeChar.Add("5D:3E"); uniCodeChar.Add("5E:14");
                uniCodeChar.Add("7B:28"); uniCodeChar.Add("7C:40"); uniCodeChar.Add("7D:29"); uniCodeChar.Add("7E:3D");
                uniCodeChar.Add("80:65"); uniCodeChar.Add("A4:65");
                // These entries map further character codes onto GSM codes that other keys already
                // use, for example "C0:41" and "41:41". Encoding them works, but decoding GSM 41
                // can return only one of the keys.
                gsmConChar.Add("C0:41"); gsmConChar.Add("C1:41"); gsmConChar.Add("C2:41"); gsmConChar.Add("C3:41"); gsmConChar.Add("C8:45"); gsmConChar.Add("CA:45");
                gsmConChar.Add("CB:45"); gsmConChar.Add("CC:49"); gsmConChar.Add("CD:49"); gsmConChar.Add("CE:49"); gsmConChar.Add("CF:49"); gsmConChar.Add("D0:44");
                gsmConChar.Add("D2:4F"); gsmConChar.Add("D3:4F"); gsmConChar.Add("D4:4F"); gsmConChar.Add("D5:4F"); gsmConChar.Add("D9:55"); gsmConChar.Add("DA:55");
                gsmConChar.Add("DB:55"); gsmConChar.Add("DD:59");  gsmConChar.Add("E1:61"); gsmConChar.Add("E2:61"); gsmConChar.Add("E3:61"); gsmConChar.Add("E7:63");
                gsmConChar.Add("EB:65"); gsmConChar.Add("ED:69"); gsmConChar.Add("EE:69"); gsmConChar.Add("EF:69"); gsmConChar.Add("F0:64"); gsmConChar.Add("F3:6F");
                gsmConChar.Add("F4:6F"); gsmConChar.Add("F5:6F"); gsmConChar.Add("FA:75"); gsmConChar.Add("FB:75"); gsmConChar.Add("FD:79");
                
                // Lookups keep the first match, so the sort decides which key wins for a shared
                // GSM code: "41:41" sorts before "C0:41", so GSM 41 decodes to "41", and "80:65"
                // sorts before "A4:65", so escape 65 decodes to "80".
                uniCodeChar.Sort();
                gsmConChar.Sort();
            }

        }
        /*************************************************************************/
        //converts recived simbox characters into c# unicode format
        public string convertToASCII(byte[] inChars)
        {
            // The result is hex text rather than the characters themselves; for example, input
            // bytes {0x00, 0x41} give "4041".
            StringBuilder outValue = new StringBuilder();

            for (uint i = 0; i < inChars.Length; i++)
            {
                // The byte goes in as decimal text, such as "0" for 0x00, and the lookup parses it
                // back into a number.
                string replaceChar = getASCIIReplacementCharacter(Convert.ToString(inChars[i]));
                // No table entry holds the escape code 1B, so it finds nothing here; the code after
                // it is then looked up in the escape table and read with it.
                if (replaceChar.Equals("") && i + 1 < inChars.Length)
                {
                    // Only reached for a byte with no plain mapping that is not the last byte; the
                    // pair is decoded only when this byte is 1B and the next byte is in the escape
                    // table.
                    replaceChar = getUnicodeASCIIReplacementCharacter(Convert.ToString(inChars[i]), Convert.ToString((inChars[i + 1])));
                    if (replaceChar.Equals(" "))
                    {
                        outValue.Append(" ");
                    }
                    else
                    {
                        // On a match, for example 1B 3C giving "5B", the escape byte and the code
                        // byte are consumed together. On no match, nothing is appended and the
                        // next byte is decoded on its own.
                        outValue.Append(replaceChar);
                        if (replaceChar != "") i++;
                    }

                }
                else
                {
                    // A byte with no mapping that is also the last byte, such as a trailing 1B,
                    // appends an empty string and is dropped.
                    outValue.Append(replaceChar);
                }

            }

            return (outValue.ToString());
        }

        //converts recived c# unicode format into simbox format
        public string convertToGSM(string inValue)
        {

            // The output is percent-escaped GSM codes mixed with unchanged letters and digits, so
            // "a@" becomes "a%00".
            StringBuilder outValue = new StringBuilder();
            char[] ch = inValue.ToCharArray();
            // ASCII letters and digits are copied unchanged and never reach the tables.
            Regex r = new Regex("[0-9a-zA-Z]");

            for (int i = 0; i < ch.Length; i++)
            {
                Match q = r.Match(Convert.ToString(ch[i]));
                if (q.Success)
                {
                    outValue.Append(ch[i]);
                }
                else
                {
                    // A single space returned here means no GSM code exists; a real space
                    // character maps to "20", so it never returns this value.
                    string replaceChar = new string(getGSMReplacementCharacter(ch[i]));
                    if (replaceChar.Equals(" "))
                    {
                        // The escape table is tried only after the plain GSM table has no entry
                        // for the character.
                        replaceChar = new string(getUnicodeReplacementCharacter(ch[i]));
                        if (replaceChar.Equals(" "))
                        {
                            // A character in neither table, such as any code above 255 other than
                            // 8364, is written as "+".
                            outValue.Append("+");
                        }
                        else
                        {
                            StringBuilder repCharFormatted = new StringBuilder();
                            // Escaped characters are written as the escape code followed by their
                            // extension code, so '{' (0x7B) becomes "%1B%28".
                            repCharFormatted.Append("%1B%");
                            for (int j = 0; j < replaceChar.Length; j++) 
                            {
                                repCharFormatted.Append(replaceChar[j]);
                            }
                            outValue.Append(Convert.ToString(repCharFormatted));
                        }

                    }
                    else
                    {
                        // Plain GSM codes get a single "%"; for example ' ' gives "%20", 'é'
                        // (0xE9) gives "%05", and 'À' (0xC0) gives "%41".
                        outValue.Append("%");

                        for (int j = 0; j < replaceChar.Length; j++)
                        {
                            outValue.Append(replaceChar[j]);
                        }

                    }

                }

            }

            return (Convert.ToString(outValue));

        }

        /// <summary>
        /// Builds lowercase hex from each character's numeric code, so "A" gives "41".
        /// </summary>
        private string ConvertToHex(string asciiString)
        {
            string hex = "";
            char c;
            int i;
            
            for (int count = 0; count < asciiString.Length; count++)
            {                               
                c = asciiString[count];                
                i = (int) c;

                // x2 sets a minimum of two digits, not a maximum, so a character above 0xFF gives
                // more; '€' (8364) gives "20ac".
                hex += String.Format("{0:x2}", Convert.ToUInt32(i.ToString()));
            }

            return hex;

        }

        /// <summary>
        /// Takes the decimal text of one GSM byte and returns the key of the first entry whose GSM
        /// side matches, or "" when none does; for example "0" searches for ":00" and returns "40".
        /// </summary>
        private string getASCIIReplacementCharacter(string ch)
        {

            int bestMatch = gsmConChar.FindIndex(s => s.EndsWith(":" + Convert.ToByte(ch).ToString("X2")));
            if (bestMatch >= 0)
            {
                return gsmConChar[bestMatch].Split(':')[0];
            }
            else
            {
                return "";
            }

        }

        private string getUnicodeASCIIReplacementCharacter(string ch1, string ch2)
        {
            // Any first byte other than 1B yields "", so the caller appends nothing and moves on.
            if (Convert.ToByte(ch1) != 0x1B)
            {
                return "";
            }
            else
            {

                if (ch2.Length == 1)
                {
                    // ch2 is decimal text, so a leading zero does not change the parsed value; "5"
                    // and "05" both search for ":05".
                    ch2 = "0" + ch2;
                }
                string tofind = ":" + Convert.ToByte(ch2).ToString("X2");
                int i = -1;
                int cnt = 0;
                // The scan stops at the first match, so for ":65" the sorted table returns "80"
                // and never reaches "A4:65".
                while (i.Equals(-1) && (cnt < uniCodeChar.Count))
                {
                    if (uniCodeChar[cnt].EndsWith(tofind))
                    {
                        i = cnt;
                    }
                    cnt++;
                }
                if (i >= 0)
                {
                    return uniCodeChar[i].Split(':')[0];
                }
                else
                {
                    return "";

                }
            }
        }

        /// <summary>
        /// Returns the character's GSM code as two hex digits, or a single space when the character
        /// has no entry in gsmConChar.
        /// </summary>
        private char[] getGSMReplacementCharacter(char ch)
        {
            char[] retCharArray;

            // This default is never used as a result when the code is above 255, because that
            // branch returns before the lookup.
            byte chByte = Convert.ToByte(Convert.ToChar(" "));
            // Every key in the table is two hex digits, so a character above 255 cannot match and
            // goes straight to the no-match result.
            if (Convert.ToInt32(ch) <= (255))
            {
                try
                {
                    chByte = Convert.ToByte(ch);
                }
                catch
                {
                }
            }
            else
            {
                retCharArray = " ".ToCharArray();
                return retCharArray;
            }
            // Uppercase hex padded to two digits matches the key format; for example '\n' (0x0A)
            // becomes "0A", not "A".
            String HexString = chByte.ToString("X");
            if (HexString.Length == 1)
            {
                HexString = "0" + HexString;
            }

            int bestMatch = -1;
            // Keys are always two characters before the colon, so StartsWith on a two-character
            // string matches only the key side and never the GSM code.
            for (int i = 0; bestMatch.Equals(-1) && (i < gsmConChar.Count); i++)
            {
                if (gsmConChar[i].StartsWith(HexString))
                {
                    bestMatch = i;
                }
            }

            if (bestMatch >= 0)
            {
                // The GSM side is returned as text digits, such as "05"; the caller adds the "%"
                // in front.
                string s = gsmConChar[bestMatch].Split(':')[1];

                if (s.Equals("0"))
                {
                    retCharArray = "00".ToCharArray();
                }
                else
                {
                    retCharArray = s.ToCharArray();

                }
                return retCharArray;
            }
            else
            {
                retCharArray = " ".ToCharArray();
                return retCharArray;
            }
        }

        /// <summary>
        /// Returns the escape-extension code for a character as two hex digits, or a single space
        /// when the character has no escape mapping.
        /// </summary>
        public char[] getUnicodeReplacementCharacter(char ch)
        {
            char[] retCharArray;

            byte chByte = Convert.ToByte(Convert.ToChar(" "));
            if (Convert.ToInt32(ch) <= (255))
            {
                try
                {
                    chByte = Convert.ToByte(ch);
                }
                catch
                {
                }
            }
            else
            {
                // Character 8364 is handled directly because it exceeds the table's byte range; it
                // gets the same code 65 that the table gives 0x80 and 0xA4.
                if (Convert.ToInt32(ch).Equals(8364))
                { //Euro character in Unicode C# = &#8364;
                    retCharArray = "65".ToCharArray();
                    return retCharArray;
                }
                retCharArray = " ".ToCharArray();
                return retCharArray;
            }
            // The same two-digit uppercase key format as the GSM lookup, so '\' (0x5C) searches
            // for "5C" and finds "5C:2F".
            string HexString = chByte.ToString("X");
            if (HexString.Length == 1)
            {
                HexString = "0" + HexString;
            }

            int bestMatch = -1;
            int cnt;
            // The scan stops at the first key that matches; keys are unique in this table, so only
            // one entry can match.
            for (cnt = 0; bestMatch.Equals(-1) && (cnt < uniCodeChar.Count); cnt++)
            {
                if (uniCodeChar[cnt].StartsWith(HexString))
                {
                    bestMatch = cnt;
                }
            }

            if (bestMatch >= 0)
            {
                string s = uniCodeChar[bestMatch].Split(':')[1];

                retCharArray = s.ToCharArray();

                return retCharArray;
            }
            else
            {
                // A space signals no escape mapping, and convertToGSM then writes "+" for the
                // character.
                retCharArray = " ".ToCharArray();
                return retCharArray;
            }
        }
    }
}
