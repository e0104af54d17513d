/*
 * Declares P/Invoke entry points in a native printer DLL and wraps each one in a public static
 * method named without the Yk prefix. Where a native function needs arguments, the wrapper
 * supplies fixed values: opening passes two constant integers and the status query passes a zero
 * byte. Every wrapper returns the native int as-is.
 */
using System.Text;
using System.Runtime.InteropServices;

namespace CSharpDemo
{
        class YkPosDll
        {
            // 打开端口
            [DllImport("YkPosdll.dll", EntryPoint = "YkOpenDevice")]
            public static extern int YkOpenDevice(int iport, int baud);
            // 关闭端口
            [DllImport("YkPosdll.dll", EntryPoint = "YkCloseDevice")]
            private static extern int YkCloseDevice();
            [DllImport("YkPosdll.dll", EntryPoint = "YkIsConnected")]
            private static extern int YkIsConnected();
            // 初始化打印机
            [DllImport("YkPosdll.dll", EntryPoint = "YkInitPrinter")]
            private static extern int YkInitPrinter();
            // 打印一行字符串
            [DllImport("YkPosdll.dll", EntryPoint = "YkPrintStr", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
            private static extern int YkPrintStr([MarshalAs(UnmanagedType.LPStr)]StringBuilder pstr);

            [DllImport("YkPosdll.dll", EntryPoint = "YkFeedPaper")]
            private static extern int YkFeedPaper();

            [DllImport("YkPosdll.dll", EntryPoint = "YkGetStatus")]
            private static extern int YkGetStatus(byte n);



            public static int OpenDevice()
            {
                // The two constants become YkOpenDevice's iport and baud arguments, so a different
                // port or rate means editing this call.
                return YkOpenDevice(13, 0);
            }	// 打开端口

            public static int CloseDevice()	// 关闭端口
            {
                return YkCloseDevice();
            }

            public static int IsConnected()
            {
                return YkIsConnected();
            }


            public static int InitPrinter()	// 初始化打印机
            {
                return YkInitPrinter();
            }


            /// <summary>
            /// MarshalAs on this managed parameter changes nothing; the extern declaration's
            /// attribute does the ANSI conversion.
            /// </summary>
            public static int PrintStr([MarshalAs(UnmanagedType.LPStr)]StringBuilder pstr)	// 打印一行字符串
            {
                return YkPrintStr(pstr);
            }

            public static int FeedPaper() // 换行
            {
               return YkFeedPaper();
            }

            public static int GetStatus()
            {
                // The native status call takes a byte, and this wrapper passes 0 every time.
                return YkGetStatus(0);
            }
        }
    }
