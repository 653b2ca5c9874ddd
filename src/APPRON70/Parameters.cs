using System.Collections.Generic;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace APPRON70
{
    /// <summary>
    /// State shared by every form: the main window's controls, which Form_Main publishes on load,
    /// the flags, and the food tables, which Program.LoadTables reads from FileDir.
    /// </summary>
    public static class Parameters
    {
        public static Form_Main frm_Main;
        public static MenuStrip menuC;
        public static TabControl tabC;
        public static ToolStrip tsC;
        public static StatusStrip ssC;
        public static ContextMenuStrip context;
        public static PrintDocument printdoc;
        /// <summary>The window that Form_Wait centres itself on.</summary>
        public static Form p_frm;
        public static Form_Index frm_Index;
        public static Form_Food frm_food;
        /// <summary>False while code writes grid cells, so the grid handlers stay out.</summary>
        public static bool hnd_flag;
        public static bool edit_flag;
        /// <summary>True while a load or an export runs; Form_Wait closes once it is false.</summary>
        public static volatile bool running;
        /// <summary>True when another appron process was running at start.</summary>
        public static bool process_flag;
        public static string disp_flag;
        public static string fgroup;
        public static int nicnum;
        /// <summary>The program's data folder, ending with a separator.</summary>
        public static string FileDir;
        public static string[] val_fmt = { "###,##0", "##,##0.0", "#,##0.00" };
        public static List<CompProperty> CComp;
        /// <summary>Food names in nutrients.dat's record order.</summary>
        public static List<string> FoodName;
        /// <summary>Foods per group, in Form_Index's group order.</summary>
        public static int[] GroupNum;
        public static List<ID2Num> id2num;
        public static List<Nic2Num> nic2num;
    }
}
