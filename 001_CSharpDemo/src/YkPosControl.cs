/*
 * A static pass-through layer between the form and YkPosDll. Each method forwards exactly one call
 * and returns the native integer result unchanged, so callers see the library's own codes.
 */
using System.Text;
using System.Windows.Forms;

namespace CSharpDemo
{
    class YkPosControl
    {

         

 
        private static bool bIsOpen = false;

        public bool IsOpen
        {
            get { return bIsOpen; }
        }

        public static int OpenDevice()
        {
            return YkPosDll.OpenDevice();
         }

        public static int CloseDevice()
        {
              return YkPosDll.CloseDevice();
        }

        public static int  InitPrinter()
        {

                    return YkPosDll.InitPrinter();
        }

         /// <summary>
         /// The caller's StringBuilder is passed straight down to the native print call, which
         /// receives it as an ANSI string.
         /// </summary>
         public static int PrintStr(StringBuilder pstr)
        {
            return YkPosDll.PrintStr(pstr);
        }

         public static int IsConnected()
        {
                  return YkPosDll.IsConnected();
        }

         public static int FeedPaper()
         {
             return YkPosDll.FeedPaper();
         }

         public static int GetStatus()
         {
             return YkPosDll.GetStatus();
         }

       
    }
}
