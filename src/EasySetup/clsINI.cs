/*
 * Reads and writes simple INI files, loading every line of the file on each call. A section is a
 * line starting with "[", and its name is the text up to the first "]". An entry is any line with
 * "=", with the key trimmed before the first "=" and the value trimmed after it; text after ";" is
 * dropped before either test. Section and key names match exactly, case included. Errors never
 * escape: reads give an empty array or the default, and a failed write does nothing.
 */
using System;
using System.IO;

namespace EasySetup
{
    public class clsINI
    {
        //Funzioni
        //Ritorna tutte le chiavi di una sezione
        public static string[] INIRead(string INIpath, string SectionName)
        {
            // Grows by one slot per key found; it is also what comes back when the section is
            // missing or an error occurs.
            string[] objPar = new string[0];
            try
            {
                string[] lines = File.ReadAllLines(INIpath);
                bool bolCercato = false;
                int intIndiceRiga = 0;
                //Cerca la sezione da leggere
                for (intIndiceRiga = 0; intIndiceRiga < lines.Length; intIndiceRiga++)
                {
                    // The ';' cut applies at any position, so "path=a;b" is read as "path=a".
                    string strLinea = lines[intIndiceRiga].Trim();
                    //Cerca un commento
                    int intCommento = strLinea.IndexOf(";");
                    if (intCommento != -1)
                    {
                        strLinea = strLinea.Substring(0, intCommento);
                    }
                    if (strLinea.StartsWith("["))
                    {
                        //Estrae il nome della sezione
                        string strNomeSezione = getSezione(strLinea);
                        // Only the first section with this name is used.
                        if (strNomeSezione == SectionName)
                        {
                            bolCercato = true;
                            break;
                        }
                    }
                }
                //Continua a cercare fino alla fine del file o fino ad un'altra sezione
                for (int i = intIndiceRiga + 1; i < lines.Length; i++)
                {
                    // If no header matched, the first loop ran to the end and bolCercato is false,
                    // so nothing is collected.
                    if (bolCercato)
                    {
                        string strLinea = lines[i].Trim();
                        //Cerca un commento
                        int intCommento = strLinea.IndexOf(";");
                        if (intCommento != -1)
                        {
                            strLinea = strLinea.Substring(0, intCommento);
                        }
                        if (strLinea.StartsWith("["))
                        {
                            // Stops at the next header: for "[A]", "x=1", "y=2", "[B]", "z=3" and
                            // section A the result is {"x","y"}.
                            return objPar;
                        }
                        //Cerca la presenza di un segno =
                        int intIndiceUguale = strLinea.IndexOf("=");
                        // Lines without '=' are skipped; a key written twice is returned twice.
                        if (intIndiceUguale != -1)
                        {
                            string strChiave = getKey(strLinea);
                            //Aggiunge la chiave
                            string[] slc = new string[objPar.Length + 1];
                            Array.Copy(objPar, slc, objPar.Length);
                            objPar = slc;
                            objPar[objPar.Length - 1] = strChiave;
                        }
                    }
                }
                return objPar;
            }
            catch (Exception e)
            {
                // An exception, such as a missing file, returns the keys gathered so far.
                return objPar;
            }
        }
        //Ritorna il valore di una chiave, se non viene trovata la chiave ritorna il valore di default
        public static string INIRead(string INIPath, string SectionName, string KeyName, string DefaultValue)
        {
            try
            {
                // Reads in one pass and resets bolCercato at every header, so every block with the
                // section's name is searched.
                string[] objLines = File.ReadAllLines(INIPath);

                bool bolCercato = false;
                for (int i = 0; i < objLines.Length; i++)
                {
                    //Toglie spazi
                    string strLinea = objLines[i].Trim();
                    //Cerca un commento
                    int intCommento = strLinea.IndexOf(";");
                    if (intCommento != -1)
                    {
                        strLinea = strLinea.Substring(0, intCommento);
                    }
                    if (strLinea.StartsWith("["))
                    {
                        //Estrae il nome della sezione
                        string strNomeSezione = getSezione(strLinea);
                        bolCercato = strNomeSezione == SectionName;
                    }

                    //La sezione è stata trovata
                    if (bolCercato)
                    {
                        //Cerca la presenza di un segno =
                        int intIndiceUguale = strLinea.IndexOf("=");
                        if (intIndiceUguale != -1)
                        {
                            string strChiave = getKey(strLinea);
                            // Returns the first match: "LANGUAGE = en ; note" gives "en".
                            if (strChiave.Equals(KeyName))
                            {
                                return getValue(strLinea);
                            }
                        }
                    }
                }
                //Valore di default
                return DefaultValue;
            }
            catch (Exception e)
            {
                // A missing or unreadable file gives DefaultValue.
                return DefaultValue;
            }
        }

        //Estrae il nome della sezione fra le [] nella stringa passata
        private static string getSezione(string s)
        {
            // "[GENERAL]" gives "GENERAL". A header without ']' makes Substring throw, and the
            // callers' catch blocks turn that into an empty result, the default, or no write.
            int start = s.IndexOf("[");
            int end = s.IndexOf("]");
            return s.Substring(start + 1, end - start - 1);
        }

        //Estrae la chiave dalla stringa passata se c'è un segno =
        private static string getKey(string s)
        {
            int index = s.IndexOf("=");
            // "LANGUAGE = en" gives "LANGUAGE".
            return s.Substring(0, index).Trim();
        }

        //Estrae il valore dalla stringa passata se c'è un segno =
        private static string getValue(string s)
        {
            int index = s.IndexOf("=");
            // Only the first '=' splits, so "a=b=c" gives "b=c".
            return s.Substring(index + 1).Trim();
        }

        //**********************
        //3 funzioni wrapper
        //**********************
        public static string[] INI_LEGGI(string pstrFile, string pstrSezione)
        {
            // These wrappers only forward; App.SwitchLanguage writes through INI_SCRIVI.
            return INIRead(pstrFile, pstrSezione);
        }

        public static void INI_SCRIVI(string pstrfile, string pstrSezione, string pstrChiave, string pstrValore)
        {
            INIWrite(pstrfile, pstrSezione, pstrChiave, pstrValore);
        }

        public static string INI_LEGGI(string pstrFile, string pstrSezione, string pstrChiave, string pstrDefault)
        {
            return INIRead(pstrFile, pstrSezione, pstrChiave, pstrDefault);
        }

        public static void INIWrite(string INIPath, string SectionName, string KeyName, string TheValue)
        {
            // Any failure, such as a missing folder or a locked file, is swallowed and the caller
            // is not told.
            try
            {
                // A new file gets just the section header and the entry.
                string[] lines = new string[2];
                if (!File.Exists(INIPath))
                {
                    lines[0] = "[" + SectionName + "]";
                    lines[1] = KeyName + "=" + TheValue;
                    File.WriteAllLines(INIPath, lines);
                }
                else
                {
                    lines = File.ReadAllLines(INIPath);
                    bool bolCercato = false;
                    int intIndiceRiga = 0;
                    //Cerca la sezione da leggere
                    for (intIndiceRiga = 0; intIndiceRiga < lines.Length; intIndiceRiga++)
                    {
                        string strLinea = lines[intIndiceRiga].Trim();
                        //Cerca un commento
                        int intCommento = strLinea.IndexOf(";");
                        if (intCommento != -1)
                        {
                            strLinea = strLinea.Substring(0, intCommento);
                        }
                        if (strLinea.StartsWith("["))
                        {
                            //Estrae il nome della sezione
                            string strNomeSezione = getSezione(strLinea);
                            // Only the first section with this name is updated.
                            if (strNomeSezione.Equals(SectionName))
                            {
                                bolCercato = true;
                                break;
                            }
                        }
                    }
                    if (bolCercato)
                    {
                        //Continua a cercare fino alla fine del file o fino ad un'altra sezione
                        for (int i = intIndiceRiga + 1; i < lines.Length; i++)
                        {
                            string strLinea = lines[i].Trim();
                            //Cerca un commento
                            int intCommento = strLinea.IndexOf(";");
                            if (intCommento != -1)
                            {
                                strLinea = strLinea.Substring(0, intCommento);
                            }
                            // The key was not found before the next header, so the entry takes
                            // that header's slot and everything from there moves down one.
                            // "[GENERAL]", "A=1", "[OTHER]" with LANGUAGE=en becomes "[GENERAL]",
                            // "A=1", "LANGUAGE=en", "[OTHER]".
                            if (strLinea.StartsWith("["))
                            {
                                //Aggiunge la chiave alla fine della sezione
                                string[] slc = new string[lines.Length + 1];
                                Array.Copy(lines, slc, lines.Length);
                                lines = slc;
                                //Sposta in basso la sezione successiva
                                for (int j = lines.Length - 1; j > i; j--)
                                {
                                    lines[j] = lines[j - 1];
                                }
                                lines[i] = KeyName + "=" + TheValue;
                                File.WriteAllLines(INIPath, lines);
                                return;
                            }
                            //Cerca la presenza di un segno =
                            int intIndiceUguale = strLinea.IndexOf("=");
                            if (intIndiceUguale != -1)
                            {
                                string strChiave = getKey(strLinea);
                                if (strChiave.Equals(KeyName))
                                {
                                    // The whole line is replaced by "key=value" without spaces, so
                                    // "LANGUAGE = it ; note" becomes "LANGUAGE=en" and the note is
                                    // lost.
                                    lines[i] = KeyName + "=" + TheValue;
                                    File.WriteAllLines(INIPath, lines);
                                    return;
                                }
                            }
                        }
                    }
                    // Reached when the section runs to the end of the file without the key; the
                    // entry is appended as the last line.
                    if (bolCercato)
                    {
                        //Aggiunge la chiave
                        string[] slck = new string[lines.Length + 1];
                        Array.Copy(lines, slck, lines.Length);
                        lines = slck;
                        lines[lines.Length - 1] = KeyName + "=" + TheValue;
                    }
                    else
                    {
                        //Aggiunge la chiave e la sezione
                        string[] slc = new string[lines.Length + 2];
                        // The section does not exist, so its header and the entry are appended at
                        // the end.
                        Array.Copy(lines, slc, lines.Length);
                        lines = slc;
                        lines[lines.Length - 2] = "[" + SectionName + "]";
                        lines[lines.Length - 1] = KeyName + "=" + TheValue;
                    }
                    // The whole file is rewritten with the updated lines.
                    File.WriteAllLines(INIPath, lines);
                }
            }
            catch (Exception e)
            {
            }
        }
    }
}
