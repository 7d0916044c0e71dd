/*
 * Supplies the VB My-namespace helpers and a back-office page that lists rows of wn_ly in pages
 * and lets a chosen set of rows be deleted or have their ly_verify value changed. Page_Load builds
 * the list through ubb, taking the page size from wn_pz and the page number from the query string.
 * Each of the three buttons reads a comma-separated id list from the posted lyspl_int_id field and
 * joins one statement per valid id into sql_commandtext. It then passes that text to
 * ubb.sql_execute and calls Page_Load again so the list shows the change. The My helpers give
 * lazily created per-context instances of the computer, user and log objects.
 */
namespace My {
    
    
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
    internal class MyComputer : global::Microsoft.VisualBasic.Devices.ServerComputer {
        
        [global::System.Diagnostics.DebuggerHiddenAttribute()]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        public MyComputer() : 
                base() {
        }
    }
}
namespace My {
    
    
    [global::Microsoft.VisualBasic.HideModuleName()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
    [global::Microsoft.VisualBasic.CompilerServices.StandardModule()]
    internal sealed class MyProject {
        
        /// <summary>
        /// Each provider creates its object only on first read of the matching property below, and
        /// keeps that one instance for the current context.
        /// </summary>
        private static readonly ThreadSafeObjectProvider<MyComputer> m_ComputerObjectProvider = new ThreadSafeObjectProvider<MyComputer>();
        
        private static readonly ThreadSafeObjectProvider<global::Microsoft.VisualBasic.ApplicationServices.WebUser> m_UserObjectProvider = new ThreadSafeObjectProvider<global::Microsoft.VisualBasic.ApplicationServices.WebUser>();
        
        private static readonly ThreadSafeObjectProvider<global::Microsoft.VisualBasic.Logging.AspLog> m_LogObjectProvider = new ThreadSafeObjectProvider<global::Microsoft.VisualBasic.Logging.AspLog>();
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Computer")]
        internal static MyComputer Computer {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get {
                return m_ComputerObjectProvider.GetInstance;
            }
        }
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.User")]
        internal static global::Microsoft.VisualBasic.ApplicationServices.WebUser User {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get {
                return m_UserObjectProvider.GetInstance;
            }
        }
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Request")]
        internal static global::System.Web.HttpRequest Request {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get {
                // Outside an HTTP request HttpContext.Current is null, so this property and
                // Response return null instead of throwing.
                global::System.Web.HttpContext httpContext = global::System.Web.HttpContext.Current;
                if ((httpContext != null)) {
                    return httpContext.Request;
                }
                else {
                    return null;
                }
            }
        }
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Response")]
        internal static global::System.Web.HttpResponse Response {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get {
                global::System.Web.HttpContext httpContext = global::System.Web.HttpContext.Current;
                if ((httpContext != null)) {
                    return httpContext.Response;
                }
                else {
                    return null;
                }
            }
        }
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Application.Log")]
        internal static global::Microsoft.VisualBasic.Logging.AspLog Log {
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            get {
                return m_LogObjectProvider.GetInstance;
            }
        }
        
        [global::System.Runtime.InteropServices.ComVisibleAttribute(false)]
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
        internal sealed class ThreadSafeObjectProvider<T>
            where T : new() {
            
            private readonly global::Microsoft.VisualBasic.MyServices.Internal.ContextValue<T> m_Context;
            
            internal T GetInstance {
                [global::System.Diagnostics.DebuggerHiddenAttribute()]
                get {
                    // A missing value reads as null (default for reference types), which triggers
                    // creation of the object and storage of it for later reads in the same
                    // context.
                    T Instance = this.m_Context.Value;
                    if ((Instance == null)) {
                        Instance = new T();
                        this.m_Context.Value = Instance;
                    }
                    return Instance;
                }
            }
            
            [global::System.Diagnostics.DebuggerHiddenAttribute()]
            [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
            public ThreadSafeObjectProvider() : 
                    base() {
                this.m_Context = new global::Microsoft.VisualBasic.MyServices.Internal.ContextValue<T>();
            }
        }
    }
}

/// <summary>
/// Rows come from ubb and are bound to the data_ly repeater. The pager text goes into web_page, and
/// the three buttons act on the ids posted in lyspl_int_id.
/// </summary>
public class qiye_admin_admin_liuyan : System.Web.UI.Page, System.Web.SessionState.IRequiresSessionState {

    [global::System.Runtime.CompilerServices.AccessedThroughPropertyAttribute("data_ly")]
    private global::System.Web.UI.WebControls.Repeater _data_ly;

    [global::System.Runtime.CompilerServices.AccessedThroughPropertyAttribute("Button1")]
    private global::System.Web.UI.WebControls.Button _Button1;

    [global::System.Runtime.CompilerServices.AccessedThroughPropertyAttribute("Button2")]
    private global::System.Web.UI.WebControls.Button _Button2;

    [global::System.Runtime.CompilerServices.AccessedThroughPropertyAttribute("user_quantity_delete")]
    private global::System.Web.UI.WebControls.Button _user_quantity_delete;

    [global::System.Runtime.CompilerServices.AccessedThroughPropertyAttribute("web_page")]
    private global::System.Web.UI.WebControls.Label _web_page;

    [global::System.Runtime.CompilerServices.AccessedThroughPropertyAttribute("form1")]
    private global::System.Web.UI.HtmlControls.HtmlForm _form1;

    public functionubb ubb;

    private System.Data.DataTable ly_tb;

    /// <summary>
    /// Shared by the three click handlers; each one resets it to empty before building its own
    /// batch, so text from an earlier handler never leaks into the next.
    /// </summary>
    private string sql_commandtext;

    public qiye_admin_admin_liuyan() {
        // Wiring Load here makes Page_Load run on every request, postbacks included, before any
        // button Click handler fires.
        this.Load += new System.EventHandler(this.Page_Load);
        this.ubb = new functionubb();
        this.ly_tb = new System.Data.DataTable();
    }

    protected virtual global::System.Web.UI.WebControls.Repeater data_ly {
        get {
            return this._data_ly;
        }
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        set {
            this._data_ly = value;
        }
    }

    protected virtual global::System.Web.UI.WebControls.Button Button1 {
        get {
            return this._Button1;
        }
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        set {
            // Detaching from the old button before attaching to the new one keeps exactly one
            // Click subscription. Removal works because a fresh delegate to the same method and
            // target compares equal.
            System.EventHandler handler = new System.EventHandler(this.Button1_Click);
            if ((this._Button1 != null)) {
                this._Button1.Click -= handler;
            }
            this._Button1 = value;
            if ((this._Button1 != null)) {
                this._Button1.Click += handler;
            }
        }
    }

    protected virtual global::System.Web.UI.WebControls.Button Button2 {
        get {
            return this._Button2;
        }
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        set {
            System.EventHandler handler = new System.EventHandler(this.Button2_Click);
            if ((this._Button2 != null)) {
                this._Button2.Click -= handler;
            }
            this._Button2 = value;
            if ((this._Button2 != null)) {
                this._Button2.Click += handler;
            }
        }
    }

    protected virtual global::System.Web.UI.WebControls.Button user_quantity_delete {
        get {
            return this._user_quantity_delete;
        }
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        set {
            System.EventHandler handler = new System.EventHandler(this.user_quantity_delete_Click);
            if ((this._user_quantity_delete != null)) {
                this._user_quantity_delete.Click -= handler;
            }
            this._user_quantity_delete = value;
            if ((this._user_quantity_delete != null)) {
                this._user_quantity_delete.Click += handler;
            }
        }
    }

    protected virtual global::System.Web.UI.WebControls.Label web_page {
        get {
            return this._web_page;
        }
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        set {
            this._web_page = value;
        }
    }

    protected virtual global::System.Web.UI.HtmlControls.HtmlForm form1 {
        get {
            return this._form1;
        }
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        set {
            this._form1 = value;
        }
    }

    protected System.Web.Profile.DefaultProfile Profile {
        get {
            return ((System.Web.Profile.DefaultProfile)(this.Context.Profile));
        }
    }

    protected global::System.Web.HttpApplication ApplicationInstance {
        get {
            return this.Context.ApplicationInstance;
        }
    }

    /// <summary>
    /// Also called directly at the end of each click handler, so on a postback the list is bound
    /// twice and only the second binding reflects the update.
    /// </summary>
    protected void Page_Load(object sender, System.EventArgs e) {
        this.ubb.cms_anquan();
        // Reads column pz_bt of the first row of wn_pz through late binding as the page size. If
        // the table has no rows, the Rows(0) lookup throws.
        string page_size = global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(global::Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(global::Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(this.ubb.tables("select pz_bt from wn_pz"), null, "Rows", new object[] { 0}, null, null, null), null, "Item", new object[] { "pz_bt"}, null, null, null));
        string where_text = "";
        // Selects the listed columns of wn_ly for the page number taken from the page_ye query
        // value, newest ly_id first. where_text is empty, so no extra filter applies.
        this.data_ly.DataSource = this.ubb.tables(this.ubb.sql_page(page_size, "ly_id,ly_bt,ly_name,ly_lei,ly_sj,ly_verify", "wn_ly", "ly_id", this.ubb.query_string("page_ye"), where_text, "order by ly_id desc", global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(1)));
        this.data_ly.DataBind();
        // Counts every row with ly_id above zero. The same where_text is appended, so the count
        // always matches the listed set.
        int num1 = this.ubb.scalar("select count(*) from wn_ly where ly_id>0" + where_text);
        // The page count is a ceiling division. For 25 rows and size 10, 25+10-1 = 34 and 34/10 =
        // 3 pages. A size of 0 makes the long division throw DivideByZeroException.
        this.web_page.Text = this.ubb.web_page(num1, checked((int)((long)System.Math.Round(num1 + global::Microsoft.VisualBasic.CompilerServices.Conversions.ToDouble(page_size) - 1d) / global::Microsoft.VisualBasic.CompilerServices.Conversions.ToLong(page_size))));
    }

    protected void user_quantity_delete_Click(object sender, System.EventArgs e) {
        // VB string comparison treats a missing (null) field as empty, so the handler does nothing
        // to the data when no id was posted.
        if ((global::Microsoft.VisualBasic.CompilerServices.Operators.CompareString(this.Request.Form["lyspl_int_id"], "", false) != 0)) {
            this.sql_commandtext = "";
            int num1 = 0;
            // num2 is the last index of the split array, so "4,7,9" gives 2 and the loop visits
            // indexes 0 to 2.
            int num2 = (this.Request.Form["lyspl_int_id"].Split(new char[] {
                        ','}).Length - 1);
            int num3 = num1;
            for (
            ; (num3 <= num2); 
            num3 = (num3 + 1)) {
                int id_value;
                // Parts that are not whole numbers are skipped, so "4,,x,9" yields statements only
                // for 4 and 9. Only parsed integers ever reach the SQL text.
                if (int.TryParse(this.Request.Form["lyspl_int_id"].Split(new char[] {
                                    ','})[num3].Trim(), out id_value)) {
                    // Each statement is prefixed with the ▓ separator. For "4,9" the text becomes
                    // "▓delete ... ly_id=4▓delete ... ly_id=9".
                    this.sql_commandtext = string.Concat(new string[] {
                                this.sql_commandtext, 
                                "▓delete from wn_ly where ly_id=", 
                                id_value.ToString()});
                }
            }
            if ((this.sql_commandtext != "")) {
                // Remove(0, 1) strips the leading separator, so the batch passed on starts with
                // the first statement.
                this.ubb.sql_execute(this.sql_commandtext.Remove(0, 1));
            }
        }
        // Rebinds the repeater and pager after the delete, since the earlier Load-time binding
        // happened before the rows changed.
        this.Page_Load(sender, e);
    }

    protected void Button1_Click(object sender, System.EventArgs e) {
        if ((global::Microsoft.VisualBasic.CompilerServices.Operators.CompareString(this.Request.Form["lyspl_int_id"], "", false) != 0)) {
            this.sql_commandtext = "";
            int num1 = 0;
            int num2 = (this.Request.Form["lyspl_int_id"].Split(new char[] {
                        ','}).Length - 1);
            int num3 = num1;
            for (
            ; (num3 <= num2); 
            num3 = (num3 + 1)) {
                int id_value;
                if (int.TryParse(this.Request.Form["lyspl_int_id"].Split(new char[] {
                                    ','})[num3].Trim(), out id_value)) {
                    // Same batching as the delete handler, but each valid id gets an update that
                    // sets ly_verify to this fixed value.
                    this.sql_commandtext = string.Concat(new string[] {
                                this.sql_commandtext, 
                                "▓update wn_ly set ly_verify=\'已审\' where ly_id=", 
                                id_value.ToString()});
                }
            }
            if ((this.sql_commandtext != "")) {
                this.ubb.sql_execute(this.sql_commandtext.Remove(0, 1));
            }
        }
        this.Page_Load(sender, e);
    }

    protected void Button2_Click(object sender, System.EventArgs e) {
        if ((global::Microsoft.VisualBasic.CompilerServices.Operators.CompareString(this.Request.Form["lyspl_int_id"], "", false) != 0)) {
            this.sql_commandtext = "";
            int num1 = 0;
            int num2 = (this.Request.Form["lyspl_int_id"].Split(new char[] {
                        ','}).Length - 1);
            int num3 = num1;
            for (
            ; (num3 <= num2); 
            num3 = (num3 + 1)) {
                int id_value;
                if (int.TryParse(this.Request.Form["lyspl_int_id"].Split(new char[] {
                                    ','})[num3].Trim(), out id_value)) {
                    // Mirrors Button1_Click with the other ly_verify value, so the two buttons
                    // switch selected rows between the two states.
                    this.sql_commandtext = string.Concat(new string[] {
                                this.sql_commandtext, 
                                "▓update wn_ly set ly_verify=\'未审\' where ly_id=", 
                                id_value.ToString()});
                }
            }
            if ((this.sql_commandtext != "")) {
                this.ubb.sql_execute(this.sql_commandtext.Remove(0, 1));
            }
        }
        // Rebinds so the changed ly_verify values appear in the list returned in this response.
        this.Page_Load(sender, e);
    }
}
