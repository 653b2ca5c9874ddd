using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace APPRON70
{
    public static class Program
    {
        /// <summary>
        /// Reads the food tables from the program's folder, leaves HKCU\Software\appron70 with
        /// AppDir as the installer would, and runs the main window. Form_Main opens a menu file
        /// named on the command line itself.
        /// </summary>
        [STAThread]
        static void Main()
        {
            LoadTables(AppDomain.CurrentDomain.BaseDirectory);
            // Form_Main_Load moves a second instance's window 20 px off the first. Mono names
            // another process after the runtime (mono-sgen), so there its command line tells.
            int self = Process.GetCurrentProcess().Id;
            Parameters.process_flag = Process.GetProcessesByName("appron").Length > 1
                || Array.Exists(Process.GetProcesses(), p => p.Id != self && File.Exists("/proc/" + p.Id + "/cmdline")
                    && Array.Exists(File.ReadAllText("/proc/" + p.Id + "/cmdline").Split('\0'), arg => Path.GetFileName(arg) == "appron.exe"));
            RegistryKey registryKey = Registry.CurrentUser.CreateSubKey("Software\\appron70");
            if (registryKey.GetValue("AppDir") == null)
                registryKey.SetValue("AppDir", Parameters.FileDir);
            registryKey.Close();
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new Form_Main());
        }

        /// <summary>
        /// Fills Parameters' tables from dir (ending with a separator): CComp from components.csv
        /// (name,unit,float), nic2num from nicnames.csv (nickname,numbers) and FoodName, GroupNum
        /// and id2num from nutrients.dat, whose record k - 1 is food number k.
        /// </summary>
        public static void LoadTables(string dir)
        {
            Parameters.FileDir = dir;
            Parameters.CComp = new List<CompProperty>();
            foreach (string line in File.ReadAllLines(dir + "components.csv", Encoding.UTF8))
            {
                string[] s = line.Split(',');
                Parameters.CComp.Add(new CompProperty { Name = s[0], Unit = s[1], Float = int.Parse(s[2]) });
            }
            Parameters.nic2num = new List<Nic2Num>();
            foreach (string line in File.ReadAllLines(dir + "nicnames.csv", Encoding.UTF8))
            {
                string[] s = line.Split(',');
                Parameters.nic2num.Add(new Nic2Num { Nic = s[0], Numstr = s[1] });
            }
            Parameters.FoodName = new List<string>();
            Parameters.id2num = new List<ID2Num>();
            Parameters.GroupNum = new int[18];
            Programs programs = new Programs();
            long count = new FileInfo(dir + "nutrients.dat").Length / System.Runtime.InteropServices.Marshal.SizeOf<FoodProperty>();
            for (int k = 0; k < count; ++k)
            {
                FoodProperty food = programs.GetOneFood(k);
                Parameters.FoodName.Add(food.Name);
                Parameters.id2num.Add(new ID2Num { ID = food.ID, Num = k + 1 });
                // A food's group is the first two digits of its ID, "01" to "18".
                ++Parameters.GroupNum[int.Parse(food.ID.Substring(0, 2)) - 1];
            }
        }
    }
}
