// Stand-in for SpiceLogic WinHTMLEditor (options and event data), written from the callers: not the vendor's library.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SpiceLogic.HtmlEditorControl.Domain.DesignTime
{
    public class DictionaryFileInfo
    {
        public string AffixFilePath { get; set; }
        public string DictionaryFilePath { get; set; }
        public bool EnableUserDictionary { get; set; }
        public string UserDictionaryFilePath { get; set; }
    }
}

namespace SpiceLogic.HtmlEditorControl.Domain.BOs.UserOptions
{
    public class FTPSettings
    {
        public enum ConnectionModes { Default, Active }
        public ConnectionModes ConnectionMode { get; set; }
        public string Host { get; set; } = "";
        public int Port { get; set; } = 21;
        public string UserName { get; set; } = "";
        public string Password { get; set; } = "";
        public string RemoteFolderPath { get; set; } = "";
        public string UrlOfTheRemoteFolderPath { get; set; } = "";
        public int Timeout { get; set; } = 4000;
    }

    public class EditorOptions
    {
        public bool ConvertAbsoluteUrlsToRelativeUrls { get; set; }
        public bool ConvertFileUrlsToLocalPaths { get; set; }
        public string CustomDOCTYPE { get; set; }
        public Font FooterTagNavigatorFont { get; set; }
        public Color FooterTagNavigatorTextColor { get; set; }
        public FTPSettings FTPSettingsForRemoteResources { get; } = new FTPSettings();
    }

    public class SpellCheckOptions
    {
        public string CurlyUnderlineImageFilePath { get; set; }
        public DesignTime.DictionaryFileInfo DictionaryFile { get; set; }
        public string NHunspellDllFolderPath { get; set; }
        public string WaitAlertMessage { get; set; }
    }
}

namespace SpiceLogic.HtmlEditorControl.Domain.BOs.EditorEventArgs
{
    public class StatusChangedEventArgs : EventArgs
    {
        public StatusChangedEventArgs(string message) { StatusMessage = message; }
        public string StatusMessage { get; }
    }

    public class EditorKeyEventArgs : EventArgs
    {
        public EditorKeyEventArgs(KeyEventArgs e) { KeyCode = e.KeyCode; AltKey = e.Alt; CtrlKey = e.Control; ShiftKey = e.Shift; }
        public Keys KeyCode { get; }
        public bool AltKey { get; }
        public bool CtrlKey { get; }
        public bool ShiftKey { get; }
    }
}
