/*
 * Adds language handling to the library workspace class. The "Language" setting holds "en-GB" or
 * "it-IT", and IsEnglish tests it. SetCulture applies the English culture to the current thread
 * when that is the choice. Default points the workspace at EasySetup's own Workspace.xml under
 * common documents.
 */
using it.seneca.simpleworkspace;
using System.Windows.Forms;
using it.seneca.logger;
using System.Threading;
using System.Globalization;

namespace EasySetup
{
    class Workspace : it.seneca.simpleworkspace.Workspace
    {
        private const string eng = "en";
        private const string ita = "ita";
        private const string eng_code = "en-GB";
        private const string ita_code = "it-IT";

        public static void SetCulture()
        {
            // With saved settings, only an English choice changes the thread culture; otherwise
            // the current culture is kept.
            if (Workspace.Exists)
            {
                if (Workspace.IsEnglish)
                {
                    Thread.CurrentThread.CurrentCulture = Workspace.EngCulture;
                    Thread.CurrentThread.CurrentUICulture = Workspace.EngCulture;
                }
                
            }
            else
            {
                // With no saved settings, English is used unless the thread's three-letter
                // language name equals the ita constant.
                if (Thread.CurrentThread.CurrentCulture.ThreeLetterISOLanguageName != Workspace.ita)
                {
                    Thread.CurrentThread.CurrentCulture = Workspace.EngCulture;
                    Thread.CurrentThread.CurrentUICulture = Workspace.EngCulture;
                }
            }
            Logger.Add(LogLevel.Information, "LANGUAGE: " + System.Threading.Thread.CurrentThread.CurrentUICulture.DisplayName, null);
        }

        public static bool IsEnglish
        {
            get
            {
                // Any stored value other than "en-GB" counts as not English.
                return Workspace.Read("Language") == Workspace.eng_code;
            }
        }

        public static void SwitchITA()
        {
            Workspace.Store("Language", Workspace.ita_code, true);
        }

        public static void SwitchENG()
        {
            Workspace.Store("Language", Workspace.eng_code, true);
        }

        public static CultureInfo EngCulture
        {
            get
            {
                return CultureInfo.CreateSpecificCulture(Workspace.eng); 
            }
        }

        public static CultureInfo ItaCulture
        {
            get
            {
                return CultureInfo.CreateSpecificCulture(Workspace.ita);
            }
        }

        public static CultureInfo Culture
        {
            get
            {
                return Thread.CurrentThread.CurrentCulture;
            }
        }

        public static void Default()
        {
            Workspace.Configure(WorkspaceDirectory.CommonDocuments,
            "Contoso\\EasySetup",
            "EasySetup",
            100,
            "Workspace.xml");
        }
    }
}
