/*
 * Keeps one process-wide instance that builds the object model's seven collections and a
 * DataService, and exposes them through static members together with loosely typed shared values.
 * Callers drive the application through static command methods such as Open, Delete, Save,
 * ShowStatus and Close. Each of these applies its guard, if it has one, and then raises the
 * matching static event, so the real work is done by whatever handlers the host subscribes. The
 * Active* properties read and write the Selected member of the matching collection on the
 * singleton, so selecting through either route changes the same state.
 */
using System;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;

namespace RSObjectModel
{
    public class Application
    {
        #region Private Members

        #region Static Members

        /// <summary>
        /// Created during static initialization, and the constructor is private, so this is the
        /// only instance. Static initializers run in textual order, so this line runs before
        /// _ExecutingPath is assigned; the constructor must not read ExecutingPath.
        /// </summary>
        readonly private static Application instance = new Application();	

        /// <summary>
        /// Defaults to the app domain's base directory; the ExecutingPath setter can replace it at
        /// any time.
        /// </summary>
        private static string _ExecutingPath = AppDomain.CurrentDomain.BaseDirectory;

        #endregion

        /// <summary>
        /// The collection fields are assigned once in the constructor, each with this instance as
        /// its parent, and are never replaced afterwards.
        /// </summary>
        private readonly ExplorerCollection _Explorers;
        private readonly InspectorCollection _Inspectors;
        private readonly TabCollection _Tabs;
        private readonly DocumentCollection _Documents;
        private readonly ToolBarCollection _ToolBars;
        private readonly MainMenuItemCollection _MainMenuItems;
        private readonly MenuCollection _Menus;

        /// <summary>
        /// Not readonly, because the static DataService setter can swap it out, null included.
        /// </summary>
        private DataService _DataService; 
         
        /// <summary>
        /// These static slots are typed as Object and are stored and returned unchanged; what they
        /// hold is decided by whoever assigns them.
        /// </summary>
        private static System.Object _CustomTables;
        private static System.Object _Factory;
        private static System.Object eshot;
        private static Object _FileServer;

        private static string _UIStyle;
        private static string _LoginName;
        private static string _ShortUser;
         
        private static Object _Settings;

        #endregion

        #region Application Events

        public static event EventHandler OnAboutForm;
        public static event EventHandler OnNew;
        /// <summary>
        /// e is passed by ref so a handler can replace the RSItemArgs instance and the caller sees
        /// the replacement.
        /// </summary>
        public delegate void ItemEventHandler(Object source, ref RSItemArgs e);
        public static event ItemEventHandler OnNewObject;
        public static event ItemEventHandler OnOpen;
        public static event ItemEventHandler OnDelete;
        public static event ItemEventHandler OnItemSaved;
        public static event EventHandler OnClose;
        public static event ItemEventHandler OnSave;
        public static event ItemEventHandler OnSetReminder;
        public delegate void StringEventHandler(Object source, StringArgs e);
        public static event StringEventHandler OnShowStatus;
        public static event StringEventHandler OnSetStyle;
        public static event StringEventHandler OnRunScript;

        #endregion

        #region Application Methods
         
        /// <summary>
        /// Each collection receives this instance as its parent. CollectionBase keeps its parent
        /// through a WeakReference, and the static field keeps this object alive, so that Parent
        /// stays resolvable.
        /// </summary>
        private Application()
        {
            _Tabs = new TabCollection(this);
            _ToolBars = new ToolBarCollection(this);
            _MainMenuItems = new MainMenuItemCollection(this);
            _Documents = new DocumentCollection(this);
            _Explorers = new ExplorerCollection(this);
            _Inspectors = new InspectorCollection(this);
            _Menus = new MenuCollection(this);
            _DataService = new DataService(this);
        }

        public static Application Instance
        {
            get { return instance; }
        }

        /// <summary>
        /// Routes through Instance, so every caller shares the one DataService; assigning replaces
        /// it for all of them.
        /// </summary>
        public static DataService DataService
        {
            get { return Application.Instance._DataService; }
            set { Application.Instance._DataService = value; }
        }

        /// <summary>
        /// The ref is passed through, so a handler's replacement of e reaches the caller. With no
        /// subscriber, e is left untouched.
        /// </summary>
        public static void NewObject(Object source, ref RSItemArgs e)
        {
            if (OnNewObject != null) OnNewObject(source, ref e);
        }

        public static System.Object CustomTables
        {
            get
            {
                return _CustomTables;
            }
            set
            {
                _CustomTables = value;
            }
        }

        public static System.Object Factory
        {
            get
            {
                return _Factory;
            }
            set
            {
                _Factory = value;
            }
        }

        public static System.Object EShot
        {
            get
            {
                return eshot;
            }
            set
            {
                eshot = value;
            }
        }


        public static Object FileServer
        {
            get
            {
                return _FileServer;
            }
            set
            {
                _FileServer = value;
            }
        }

        public static string UIStyle
        {
            get
            {
                return _UIStyle;
            }
            set
            {
                _UIStyle = value;
            }
        }

        public static string LoginName
        {
            get
            {
                return _LoginName;
            }
            set
            {
                _LoginName = value;
            }
        }

        public static string ShortUser
        {
            get
            {
                return _ShortUser;
            }
            set
            {
                _ShortUser = value;
            }
        }

        public static Object Settings
        {
            get
            {
                return _Settings;
            }
            set
            {
                _Settings = value;
            }
        }
         
        /// <summary>
        /// Stores the style before raising OnSetStyle, so handlers that read UIStyle already see
        /// the new value.
        /// </summary>
        public static void SetStyle(object source, string text)
        {
            _UIStyle = text;
            
            if (OnSetStyle != null)
                OnSetStyle(source, new StringArgs(text));
        }    

        /// <summary>
        /// Nothing is stored; the text exists only inside the StringArgs handed to handlers.
        /// </summary>
        public static void ShowStatus(Object source, string text)
        {
            // Trigger the Method Event.
            if (OnShowStatus != null)
                OnShowStatus(source, new StringArgs(text));
        }

        public static void New(Object source, EventArgs e)
        {
            // Trigger the Method Event.
            if (OnNew != null)
                OnNew(source, e);
            
        }

        /// <summary>
        /// Handlers run only when ItemId is non-null and ItemType is non-null and non-empty. For
        /// example, ItemType "" skips the event silently. e itself must not be null, because its
        /// members are read first.
        /// </summary>
        public static void Open(Object source, ref RSItemArgs e)
        {
            //Make sure the user actually selected something with data.
            if (e.ItemId != null && e.ItemType != null && e.ItemType.Length > 0)
            {
                // Trigger the Method Event.
                if (OnOpen != null)
                    OnOpen(source, ref e);
            }
        }

        /// <summary>
        /// Uses the same guard as Open: a missing ItemId or an empty ItemType means no OnDelete
        /// handler runs.
        /// </summary>
        public static void Delete(Object source, ref RSItemArgs e)
        {
            if (e.ItemId != null && e.ItemType != null && e.ItemType.Length > 0)
            {
                // Trigger the Method Event.
                if (OnDelete != null)
                    OnDelete(source, ref e);
            }
        }
        
        /// <summary>
        /// Raises the event with no null check, so at least one handler must be subscribed before
        /// this is called.
        /// </summary>
        public static void SetReminder(Object source, ref RSItemArgs e)
        {
            OnSetReminder(source, ref e);
        }
       
        /// <summary>
        /// Same rule as SetReminder: OnItemSaved needs a subscriber before this is called.
        /// </summary>
        public static void ItemSaved(Object source, ref RSItemArgs e)
        {
            OnItemSaved(source, ref e);
        }

        /// <summary>
        /// Ignores source and whatever e held, and always replaces the caller's e with a success
        /// BooleanArgs carrying an empty message.
        /// </summary>
        public static void Close(Object source, ref EventArgs e)
        {
            e = new BooleanArgs(true, string.Empty);
        }

        /// <summary>
        /// Without an ActiveDocument the call returns before any handler runs, whatever e contains.
        /// </summary>
        public static void Save(Object source, ref RSItemArgs e)
        {
            if (ActiveDocument == null) return;

            if (OnSave != null) OnSave(source, ref e);
        }

        /// <summary>
        /// Calls the ref overload once if any tab remains. The ref overload never removes tabs, so with tabs open this
        /// returns early only when e becomes null or EventArgs.Empty; otherwise OnClose fires.
        /// </summary>
        public static void Close(Object source, EventArgs e)
        {
            // Worked case: with 2 tabs and e = EventArgs.Empty, the ref call turns e into
            // BooleanArgs(true, ""). The check below then fails, and OnClose receives that
            // BooleanArgs. With 0 tabs, e reaches OnClose unchanged.
            if (Tabs.Count > 0)
            {
                Close(source, ref e);

                // e is a by-value parameter here, so reassigning it affects only this method, not
                // the caller's argument.
                if (e == null || EventArgs.Empty == e)
                {
                    e = EventArgs.Empty;
                    return;
                }
            }

            // Trigger the Method Event.
            if (OnClose != null)
                OnClose(source, e);
        }

        /// <summary>
        /// Convenience overload that uses the singleton as source and EventArgs.Empty as arguments.
        /// </summary>
        public static void Close()
        {
            Close(Application.Instance, EventArgs.Empty);
        }

        /// <summary>
        /// Raises OnAboutForm without a null check, so a handler must be attached first.
        /// </summary>
        public static void About(object source, EventArgs e)
        {
            OnAboutForm(source, e);
        }

        /// <summary>
        /// Only wraps the script text in StringArgs; running it is entirely up to the subscribers.
        /// </summary>
        public static void RunScript(Object source, string s)
        {
            if (OnRunScript != null)
                OnRunScript(source, new StringArgs(s));
        }

        #endregion

        #region Application Properties

        /// <summary>
        /// Each Active* property delegates to Selected on the singleton's collection, so any rules
        /// about selection come from that collection type.
        /// </summary>
        public static Explorer ActiveExplorer
        {
            get
            {
                return Instance._Explorers.Selected;
            }
            set
            {
                Instance._Explorers.Selected = value;
            }
        }

        public static Inspector ActiveInspector
        {
            get
            {
                return Instance._Inspectors.Selected;
            }
            set
            {
                Instance._Inspectors.Selected = value;
            }
        }

        public static Document ActiveDocument
        {
            get
            {
                return Instance._Documents.Selected;
            }
            set
            {
                Instance._Documents.Selected = value;
            }
        }

        public static Tab ActiveTab
        {
            get
            {
                return Instance._Tabs.Selected;
            }
            set
            {
                Instance._Tabs.Selected = value;
            }
        }

        /// <summary>
        /// Mutable at runtime; readers get whatever was last assigned, with no validation.
        /// </summary>
        public static string ExecutingPath
        {
            get
            {
                return _ExecutingPath;
            }
            set
            {
                _ExecutingPath = value;
            }
        }

        /// <summary>
        /// The collection properties have getters only, so the collection objects cannot be
        /// replaced, but their contents can still be changed through them.
        /// </summary>
        public static TabCollection Tabs
        {
            get
            {
                return Instance._Tabs;
            }
        }

        public static DocumentCollection Documents
        {
            get
            {
                return Instance._Documents;
            }
        }

        public static ToolBarCollection ToolBars
        {
            get
            {
                return Instance._ToolBars;
            }
        }

        public static MainMenuItemCollection MainMenuItems
        {
            get
            {
                return Instance._MainMenuItems;
            }
        }

        public static MenuCollection Menus
        {
            get
            {
                return Instance._Menus;
            }
        }

        public static ExplorerCollection Explorers
        {
            get
            {
                return Instance._Explorers;
            }
        }

        public static InspectorCollection Inspectors
        {
            get
            {
                return Instance._Inspectors;
            }
        }
        #endregion
    }
}
