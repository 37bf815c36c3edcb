/*
 * Starts the drawing application, or brings an instance that is already running to the front,
 * after passing a licence check. Main first waits briefly while other copies of this launcher are
 * running, then looks for an existing MDrafSpr process. If there is none, it checks for a global
 * atom; when that atom is absent it searches local SuperPro keys and then falls back to a network
 * key. Main then creates the COM application object, or attaches to a running one. Through late
 * binding it shows the object, activates it, and opens the file named on the command line. Last,
 * it finds the main window by process or by title and restores it if it is minimized.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using SuperproLib;

namespace SpiritExec
{
    /// <summary>
    /// As a VB standard module, its members are reached without qualification and the class cannot
    /// be instantiated.
    /// </summary>
    [StandardModule()]
    sealed internal class Module1
    {
        private const short GW_HWNDNEXT = 2;

        /// <summary>
        /// The unchecked cast puts the high-bit predefined registry handle into a signed 32-bit
        /// int, which makes it a negative value.
        /// </summary>
        private const int HKEY_CLASSES_ROOT = unchecked((int)0x80000000);

        private const int KEY_QUERY_VALUE = 0x1;

        private const short SW_SHOWNORMAL = 1;
        private const short SW_MAXIMIZE = 3;
        private const short SW_RESTORE = 9;

        /// <summary>
        /// VBByRefStr gives the native call a writable ANSI copy of the string and copies the
        /// result back into the managed string.
        /// </summary>
        [DllImport("kernel32", EntryPoint = "GlobalFindAtomA", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern short GlobalFindAtom([MarshalAs(UnmanagedType.VBByRefStr)] ref string lpString);

        [DllImport("ChkSentiPro.dll", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        static extern int checkSentinelPro();

        [DllImport("chkNet", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern int sentiNetInit(int DevID, ref int ns_handle_NET);

        [DllImport("chkNet", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern int checkNetSentinelPro(ref int ns_handle_NET);

        [DllImport("chkNet", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern int closeNetSentinelPro(ref int ns_handle_NET);


        [DllImport("user32", EntryPoint = "GetWindowTextA", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern int GetWindowText(int hwnd, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpString, int cch);

        [DllImport("user32", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern int GetForegroundWindow();

        [DllImportAttribute("user32", EntryPoint = "GetWindow", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern int GetNextWindow(int hwnd, int wFlag);

        [DllImport("user32", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern int GetTopWindow(int hwnd);

        [DllImport("USER32", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern int IsIconic(int hWnd);

        [DllImport("USER32", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern bool OpenIcon(int hWnd);

        [DllImport("User32")]
        static extern int ShowWindow(int hwnd, int nCmdShow);

        [DllImport("User32")]
        static extern int SetForegroundWindow(int hwnd);

        /// <summary>
        /// Walks the z-order from the foreground window and returns the first window whose title
        /// begins with the 13-character prefix compared below. It returns 0 when the chain ends
        /// without a match, for example when there is no foreground window at all.
        /// </summary>
        public static long getSpiritWindow()
        {
            long getSpiritWindowRet = default;
            int hwnd;
            // This 128-character buffer is reused for every window, and its size matches the cch
            // passed to GetWindowText.
            string buf = new string('\0', 128);
            int r;

            hwnd = GetForegroundWindow();
            while (true)
            {
                if (hwnd == 0)
                {
                    getSpiritWindowRet = 0L;
                    break;
                }
                r = GetWindowText(hwnd, ref buf, 128);
                // Only the first 13 characters are compared, so any title that extends this
                // prefix, such as one with a document name after it, still matches.
                if (Strings.Left(buf, 13) == "M-Draf Spirit")
                {
                    getSpiritWindowRet = hwnd;
                    break;
                }
                // GW_HWNDNEXT moves to the window below the current one, so the search covers
                // windows from the foreground down.
                hwnd = GetNextWindow(hwnd, GW_HWNDNEXT);
            }
            return getSpiritWindowRet;
        }

        [DllImport("advapi32", EntryPoint = "RegOpenKeyExA", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern int RegOpenKeyEx(int hKey, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpSubKey, int ulOptions, int samDesired, ref int phkResult);

        [DllImport("advapi32", EntryPoint = "RegQueryValueExA", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        public static extern int RegQueryValueEx(int hKey, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpValueName, int lpReserved, ref int lpType, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpData, ref int lpcbData);

        /// <summary>
        /// COM objects are created and late-bound below, so the thread must run in a
        /// single-threaded apartment.
        /// </summary>
        [STAThread]
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        public static void Main()
        {
            short SH7201 = 0;
            short SPR71 = 0;
            int hwnd;

            string CMD = "";
            bool bResult;
            int cid;
            object objMDrafWin = null;
            int i, j, x;
            int infReturn;
            short startPacket;

            // for double running prevention
            int nums = 0, cnts, s_time;
            Random objRandom;
            Process[] plist;

            // If another launcher is running (x > 1), this loop sleeps a random 0 to 999 ms, at
            // most three times. It stops early once the process count changes. Random delays keep
            // launchers that start together from acting at the same moment.
            plist = Process.GetProcessesByName("SpiritExec");
            x = plist.Length;
            j = 0;
            objRandom = new Random();
            s_time = 0;
            s_time = objRandom.Next(1000);
            while (x > 1 & j < 3)
            {
                Thread.Sleep(s_time);
                plist = Process.GetProcessesByName("SpiritExec");
                if (x != plist.Length)
                {
                    break;
                }
                checked { ++j; }
            }

            plist = Process.GetProcessesByName("MDrafSpr");
            // Only exactly one MDrafSpr process is treated as the target. If there are two or
            // more, hwnd is 0 but plist is not empty, so the launch block below is skipped as
            // well.
            if (plist.Length == 1)
            {
                hwnd = (int)plist[0].MainWindowHandle;
                if (hwnd > 0)
                {
                    i = IsIconic(hwnd);
                    if (i != 0)
                    {
                        i = ShowWindow(hwnd, SW_RESTORE);
                    }
                }
            }
            else
            {
                hwnd = 0;
            }

            // The licence check and the creation of a new instance happen only when no MDrafSpr
            // process exists.
            if (plist.Length == 0 & hwnd == 0)
            {
                string MONITOR_SAMPLE = "MdrafSpirit20XX_MIXV2.0_KGS_SYBELIX";
                bool startSpirit = true;

                // GlobalFindAtom returns 0 when the atom is not registered, so the key checks run
                // only then. If the atom exists, startSpirit stays true and the object is created
                // without any key check.
                if (GlobalFindAtom(ref MONITOR_SAMPLE) == 0)
                {
                    var withBlock = SuperproLib.Superpro.packet;
                    int PACK_LEN = 4112;
                    int readValue;
                    bool keyFound = false;
                    // The packet must be formatted and then initialized before any unit lookup. An
                    // initialize result above 0 means the driver could not be used, so a message
                    // is shown and the application ends.
                    startPacket = Superpro.RNBOsproFormatPacket(withBlock, ref PACK_LEN);
                    startPacket = Superpro.RNBOsproInitialize(withBlock);
                    if (startPacket > 0)
                    {
                        Interaction.MsgBox("センチネルドライバが正しくインストールされていません。セットアップを再度実行してください。", MsgBoxStyle.Critical, "M-Draf Spirit 2014");
                        ProjectData.EndApp();
                    }

                    int PROID = 41034; // super pro

                    // A result of 0 means a unit with this developer ID was found, and the loop
                    // then checks each unit in turn.
                    startPacket = Superpro.RNBOsproFindFirstUnit(withBlock, PROID);
                    if (startPacket == 0)
                    {
                        while (true)
                        {
                            cid = 8;
                            readValue = SH7201;
                            // Cell 8 decides how a unit is treated. The value 19799 and any value
                            // below 2 skip to the next unit. Values 2 to 4 mean a dated key. Any
                            // other value accepts the key at once.
                            startPacket = Superpro.RNBOsproRead(withBlock, (short)cid, ref readValue);
                            // The checked cast throws OverflowException if the word read does not
                            // fit a short, for example when it is above 32767.
                            SH7201 = checked((short)readValue);
                            if (startPacket != 0)
                            {
                                break;
                            }
                            if ((SH7201 == 19799))
                            {
                                startPacket = Superpro.RNBOsproFindNextUnit(withBlock);
                                if (startPacket != 0)
                                {
                                    break;
                                }
                            }
                            else
                            {
                                if (SH7201 < 2)
                                {
                                    startPacket = Superpro.RNBOsproFindNextUnit(withBlock);
                                    if (startPacket != 0)
                                    {
                                        break;
                                    }
                                }
                                else
                                {
                                    if (SH7201 < 5)
                                    {
                                        DateTime n;
                                        DateTime s;
                                        long d;
                                        // Cell 54 holds the year and cell 55 holds month*100+day.
                                        // For example, 1231 gives nums = Round(12.31) = 12 and
                                        // cnts = 1231 - 1200 = 31, which is 31 December at
                                        // 23:59:59.
                                        cid = 54;
                                        readValue = SH7201;
                                        startPacket = Superpro.RNBOsproRead(withBlock, (short)cid, ref readValue);
                                        SH7201 = checked((short)readValue);
                                        cid = 55;
                                        readValue = SPR71;
                                        startPacket = Superpro.RNBOsproRead(withBlock, (short)cid, ref readValue);
                                        SPR71 = checked((short)readValue);
                                        // A year of 0 means the unit has no date, so the search
                                        // moves on. The continue statement re-reads cell 8 on the
                                        // next unit.
                                        if (SH7201 == 0)
                                        {
                                            startPacket = Superpro.RNBOsproFindNextUnit(withBlock);
                                            if (startPacket != 0)
                                            {
                                                break;
                                            }
                                            continue;
                                        }
                                        n = default;
                                        n = DateTime.Now;
                                        nums = checked((int)Math.Round(SPR71 / (double)100));
                                        cnts = checked(SPR71 - 100 * nums);
                                        s = new DateTime(SH7201, nums, cnts, 23, 59, 59);
                                        // DateDiff counts days from the stored date to now. A date
                                        // still in the future gives a negative d and is accepted.
                                        // A date in the past is accepted only while fewer than 15
                                        // days have passed since it.
                                        d = DateAndTime.DateDiff(DateInterval.Day, s, n);
                                        if (d < 15)
                                        {
                                            keyFound = true;
                                            break;
                                        }
                                        startPacket = Superpro.RNBOsproFindNextUnit(withBlock);
                                        if (startPacket != 0)
                                        {
                                            break;
                                        }
                                    }
                                    else
                                    {
                                        keyFound = true;
                                        break;
                                    }
                                }
                            }
                        }
                    }

                    // When no local unit was accepted, whether because none was found, a read
                    // failed, or every unit was skipped or expired, the network key under a second
                    // ID is tried next.
                    if (!keyFound)
                    {
                        int handleNet = 0;
                        PROID = 61006; // sentinel
                        infReturn = sentiNetInit(PROID, ref handleNet);
                        // A negative init result is fatal only when the application is not already
                        // running. If its window or process is found, startSpirit becomes false,
                        // and Main attaches to that instance without a network check.
                        if (infReturn < 0)
                        {
                            plist = Process.GetProcessesByName("MDrafSpr");
                            if (plist.Length == 1)
                            {
                                hwnd = (int)plist[0].MainWindowHandle;
                            }
                            else
                            {
                                hwnd = (int)getSpiritWindow();
                            }
                            if (plist.Length == 0 & hwnd == 0)
                            {
                                Interaction.MsgBox("サーバーアドレスが設定されていません。\rClient_Init.Exeを起動してサーバーアドレスを設定して下さい。 " + Conversions.ToString(infReturn), MsgBoxStyle.Critical, "M-Draf Spirit 2014");
                                ProjectData.EndApp();
                            }
                            else
                            {
                                startSpirit = false;
                            }
                        }

                        if (startSpirit)
                        {
                            // A nonzero check result ends the application, and the handle is
                            // closed before exit. On success the handle is closed at once, so it
                            // is held only for the duration of the check.
                            if (checkNetSentinelPro(ref handleNet) != 0)
                            {
                                Interaction.MsgBox("セキュリティが正しくありません。プログラムを終了します。", MsgBoxStyle.Critical, "M-Draf Spirit 2014");
                                infReturn = closeNetSentinelPro(ref handleNet);
                                ProjectData.EndApp();
                            }

                            infReturn = closeNetSentinelPro(ref handleNet);
                        }
                    }
                }

                if (startSpirit)
                {
                    // Creating the object starts the application. The one-second sleep gives it
                    // time to come up before it is used.
                    objMDrafWin = Interaction.CreateObject("MDrafWin.Application");
                    Thread.Sleep(1000);
                    if (objMDrafWin == null)
                    {
                        Interaction.MsgBox("Spiritを起動できません。０", MsgBoxStyle.OkOnly);
                        ProjectData.EndApp();
                    }
                }
            }

            // 起動時に???を取り込む
            CMD = Interaction.Command();

            if (objMDrafWin == null)
            {
                // When no object was created here, because the application was already running or
                // the launch was skipped, GetObject with a null path attaches to the running
                // instance instead.
                objMDrafWin = Interaction.GetObject(null, "MDrafWin.Application");
            }

            if (objMDrafWin == null)
            {
                Interaction.MsgBox("Spiritを起動できません。４", MsgBoxStyle.OkOnly);
                ProjectData.EndApp();
            }

            NewLateBinding.LateSet(objMDrafWin, null, "Visible", new object[] { true }, null, null);
            NewLateBinding.LateSet(objMDrafWin, null, "Enable", new object[] { true }, null, null);

            NewLateBinding.LateCall(null, typeof(Interaction), "AppActivate", new object[] { NewLateBinding.LateGet(objMDrafWin, null, "Caption", new object[] { }, null, null, null) }, null, null, null, true);
            // GetOpenOmit decides whether the initial dialog is shown, and OpenInitDlg is set to
            // its negation.
            bResult = Conversions.ToBoolean(NewLateBinding.LateGet(objMDrafWin, null, "GetOpenOmit", new object[] { }, null, null, null));
            NewLateBinding.LateSet(objMDrafWin, null, "OpenInitDlg", new object[] { !bResult }, null, null);
            object[] openArgs = new object[] { CMD };
            // copyBack emulates VB ByRef. LateCall leaves true where the parameter was by
            // reference, and the possibly changed argument is then copied back into CMD.
            bool[] copyBack = new bool[] { true };
            NewLateBinding.LateCall(objMDrafWin, null, "OpenFile", openArgs, null, null, copyBack, true);

            if (copyBack[0])
                CMD = (string)Conversions.ChangeType(openArgs[0], typeof(string));

            // Setting the variable to null drops this reference to the COM object before Main goes
            // on to the window steps.
            objMDrafWin = null;

            // 二重起動防止
            if (hwnd == 0)
            {
                plist = Process.GetProcessesByName("MDrafSpr");
                if (plist.Length == 1)
                {
                    hwnd = (int)plist[0].MainWindowHandle;
                }
                else
                {
                    hwnd = (int)getSpiritWindow();
                }
            }

            // A minimized window is restored so the application ends up visible. If no handle can
            // be found, a message says so and the launcher still exits.
            if (hwnd > 0)
            {
                i = IsIconic(hwnd);
                if (i != 0)
                {
                    i = ShowWindow(hwnd, SW_RESTORE);
                }
            }
            else
            {
                // 二重起動してシランカナ？
                Interaction.MsgBox("MDrafSprのハンドルが取得できませんでした", MsgBoxStyle.OkOnly);
            }

            ProjectData.EndApp();
        }
    }
}
