/*
 * Shows a custom message box. MyBox copies its arguments into this module's public static fields
 * and puts the label text on frmBox. If the form's Logical_Form_Load succeeds, the form is shown
 * modally for Modal and modeless otherwise; if it fails, CommonM.MyMsgBox is used instead. The
 * answer is always read from the shared field CommonM.retB.
 */
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.Compatibility.VB6;

namespace IIFImporterQBO
{
    [StandardModule]
    internal sealed class BoxM
    {
        /// <summary>
        /// Each MyBox call overwrites these, so they hold the settings of the most recent box.
        /// </summary>
        public static string gTtle, gLbl;
        public static MsgBoxStyle gBtn;
        public static int gLft, gTp;
        public static string[] gBoxAR;
        public static bool bolDoDontAskAgain, OnTopNow;
        public static bool bolDontAskAgain;

        public static MsgBoxResult MyBox(ref string pLab, ref MsgBoxStyle pBtns, ref string pTtle,
            ref int pTop, ref int pLeft, ref string[] gBoxAR,
            [Optional, DefaultParameterValue(false)] ref bool pDontAskAgain,
            [Optional, DefaultParameterValue(FormShowConstants.Modal)] ref FormShowConstants pModal,
            [Optional, DefaultParameterValue(false)] ref bool pAdvanced)
        {
            BoxM.gLbl = pLab;
            BoxM.gBtn = pBtns;
            BoxM.gTtle = pTtle;
            BoxM.gLft = pLeft;
            BoxM.gTp = pTop;
            BoxM.bolDoDontAskAgain = pDontAskAgain;

            IIFImporterQBO.My.MyProject.Forms.frmBox.lbl[0].Text = pLab;

            if (IIFImporterQBO.My.MyProject.Forms.frmBox.Logical_Form_Load())
            {
                if (Information.IsNothing((object)pModal))
                {
                    IIFImporterQBO.My.MyProject.Forms.frmBox.Show();
                }
                else if (pModal == FormShowConstants.Modal)
                {
                    // Modal display goes through the VB6 compatibility helper, with no owner form.
                    Support.ShowForm((System.Windows.Forms.Form)IIFImporterQBO.My.MyProject.Forms.frmBox, (int)pModal, (System.Windows.Forms.Form)null);
                }
                else
                {
                    IIFImporterQBO.My.MyProject.Forms.frmBox.Show();
                }
            }
            else
            {
                // These empty objects fill the by-reference parameters of the fallback message
                // box.
                object e = null;
                object i = null;
                CommonM.MyMsgBox(ref pLab, ref pBtns, ref pTtle, ref e, ref i);
            }

            // The result comes from the shared CommonM.retB, so it is whatever that field holds
            // after the form or fallback has run.
            return (MsgBoxResult)CommonM.retB;
        }
    }
}
