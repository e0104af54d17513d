/*
 * A Windows Forms window whose four buttons drive the printer through YkPosControl. Each click
 * handler makes one or a few calls and shows the returned integer codes in a message box without
 * interpreting them.
 */
using System;
using System.Text;
using System.Windows.Forms;
 

namespace CSharpDemo
{
    public partial class MainForm : Form
    {
        public MainForm()
        {
            InitializeComponent();
        }

                private void btnOpen_Click(object sender, EventArgs e)
        {
             // The open result is displayed as a raw number, so what it means is defined by the
             // native library.
             int iOpen = YkPosControl.OpenDevice();
             string strTips = iOpen.ToString();
             MessageBox.Show(strTips);
               
        }

        private void btnIsConnected_Click(object sender, EventArgs e)
        {
              int pIsConnect =   YkPosControl.IsConnected(); 
            
              string strTips = pIsConnect.ToString(); 
              MessageBox.Show(strTips);
        }

        private void btnPrint_Click(object sender, EventArgs e)
        {
               string str = "我们大家sfsdfsdfdsf\n";    
            
              // PrintStr takes a StringBuilder, which is marshalled as an ANSI C string; the
              // trailing newline is part of the text sent.
              StringBuilder pStr = new StringBuilder(str);   

           YkPosControl.PrintStr(pStr);
           
                             YkPosControl.FeedPaper();

                             
                                      // Reuses str to show the status code read after printing and
                                      // feeding paper.
                                      str =   YkPosControl.GetStatus().ToString() ; 
           MessageBox.Show(str);
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
             YkPosControl.CloseDevice(); 
        }
    }
}
