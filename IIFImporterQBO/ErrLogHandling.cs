/*
 * Reports import errors, warnings and notices: each message is logged, counted by severity and,
 * when the main form's stop-on options call for it, shown in a dialog whose answer is left in
 * CommonM.retB. The Std wrappers add record context to CommonM.Msg, build a tab-separated log line
 * and call DoErrorsNoReturn. DoErrorsNoReturn repeats DoErrors while the answer equals the
 * terminate value, and asks for confirmation before calling CommonM.CloseEnd. DoErrors also sets
 * CommonM.iErrLvl and CommonM.SkipSPLs from the severity word, so callers read them afterwards.
 * WriteLogFormated and WriteNew2Log pass lines to WriteLog.
 */
namespace IIFImporterQBO
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;

    [StandardModule]
    internal sealed partial class ErrLogHandling
    {
        /// <summary>
        /// Field positions in a log record, read against ErrLogHdrCon where Date/Time is position
        /// 0: Severity 1, Rec# 2, ID 3, Msg 4, with DocNum, Name and Amt at 5 to 7.
        /// </summary>
        public const short ErrLogAmtEn = 7;
        public const string ErrLogHdrCon = "Date/Time,Severity,Rec#,ID,Msg";
        public static string[] ErrLogFldsAR;
        public const short ErrLogIDEn = 3;
        public const short ErrLogMaxEn = 20;
        public const short ErrLogMsgEn = 4;
        public const short ErrLogDocNumEn = 5;
        public const short ErrLogNameEn = 6;
        public const short ErrLogRecNoEn = 2;
        public const short ErrLogSevEn = 1;
        /// <summary>
        /// Button prompts appended below the message; each names the buttons of the style it pairs
        /// with, the Cancel ones with YesNoCancel and the others with YesNo.
        /// </summary>
        public const string MsgYesNo = "Hit YES to continue, NO to terminate";
        public const string MsgYesNoCancel = "Hit YES to continue, NO to terminate, Cancel to cancel operation";
        public const string MsgYesNoCancelFix = "Hit YES to Fix, NO to Skip, Cancel to STOP Import";
        public const string MsgYesNoCancelSkip = "Hit YES to Continue, No to Skip, Cancel to cancel import";
        public const string MsgYesNoCancelStop = "Hit YES to continue, NO to terminate, Cancel to cancel operation";
        public const string MsgYesToRetry = "Hit Yes to Retry, No to TERMINATE";
        public const string MsgYesToRetryCancel = "Hit Yes to Retry, No to TERMINATE, Cancel to cancel QuickBooks connection";
        public const string MsgYesNoRetrySkip = "Hit Yes to Retry, No to Skip, Cancel to stop import";
        /// <summary>
        /// Same flow as DoErrorsNoReturnStd, but defaults to a Fix/Skip/Stop prompt on a
        /// YesNoCancel box. The default pTermOn of 7 equals MsgBoxResult.No, the answer
        /// DoErrorsNoReturn treats as a request to terminate.
        /// </summary>
        public static bool DoErrorsNoReturnStdFix(ref string pMsg, ref string pErrCode, [Optional, DefaultParameterValue("Hit YES to Fix, NO to Skip, Cancel to STOP Import")] ref string pMsgYesNo, [Optional, DefaultParameterValue(MsgBoxStyle.YesNoCancel)] ref MsgBoxStyle pVbYesNo, [Optional, DefaultParameterValue((short)7)] ref short pTermOn, [Optional, DefaultParameterValue(false)] ref bool pForce, [Optional, DefaultParameterValue(false)] ref bool pUseMyBox, [Optional, DefaultParameterValue(true)] ref bool pDoDontAsk, [Optional, DefaultParameterValue((short)1)] ref short pRetBDefault, [Optional, DefaultParameterValue(true)] ref bool pSetSkip)
        {
            // Appends record context to the shared CommonM.Msg, which DoErrors logs instead of
            // prompting when running silent; "Bad date" for record 12, name ABC becomes "Bad
            // date\r\nRec#=12, Name=ABC ".
            string[] textArray2 = new string[] { CommonM.Msg, "\r\nRec#=", Conversions.ToString(CommonM.InCntWorkingOn), ", Name=", aIIFImporterM.TheName, " " };
            CommonM.Msg = string.Concat(textArray2);
            // Builds the log line DoErrors parses, severity word first, e.g.
            // "ERROR\t12\tABC\tR7\tBad date", from which DoErrors counts an error, sets iErrLvl 9
            // and builds the caption.
            string[] textArray4 = new string[] { pErrCode, "\t", Conversions.ToString(CommonM.InCntWorkingOn), "\t", aIIFImporterM.TheName, "\t", aIIFImporterM.TheRefNo, "\t", pMsg };
            string pTrout2 = string.Concat(textArray4);
            bool doDontAsk = true;
            object retBDefault = 1;
            return DoErrorsNoReturn(ref pMsg, ref pTrout2, ref pMsgYesNo, ref pVbYesNo, ref pTermOn, ref pForce, ref pUseMyBox, ref doDontAsk, ref pSetSkip);
        }

        /// <summary>
        /// Default variant: a YesNo prompt where NO (7) leads to the terminate confirmation; it
        /// builds the same Msg context and log line as DoErrorsNoReturnStdFix.
        /// </summary>
        public static bool DoErrorsNoReturnStd(ref string pMsg, ref string pErrCode, [Optional, DefaultParameterValue("Hit YES to continue, NO to terminate")] ref string pMsgYesNo, [Optional, DefaultParameterValue(MsgBoxStyle.YesNo)] ref MsgBoxStyle pVbYesNo, [Optional, DefaultParameterValue((short)7)] ref short pTermOn, [Optional, DefaultParameterValue(false)] ref bool pForce, [Optional, DefaultParameterValue(false)] ref bool pUseMyBox, [Optional, DefaultParameterValue(true)] ref bool pDoDontAsk, [Optional, DefaultParameterValue(1)] ref object pRetBDefault, [Optional, DefaultParameterValue(true)] ref bool pSetSkip)
        {
            string[] textArray2 = new string[] { CommonM.Msg, "\r\nRec#=", Conversions.ToString(CommonM.InCntWorkingOn), ", Name=", aIIFImporterM.TheName, " " };
            CommonM.Msg = string.Concat(textArray2);
            string[] textArray4 = new string[] { pErrCode, "\t", Conversions.ToString(CommonM.InCntWorkingOn), "\t", aIIFImporterM.TheName, "\t", aIIFImporterM.TheRefNo, "\t", pMsg };
            string pTrout2 = string.Concat(textArray4);
            bool doDontAsk = true;
            return DoErrorsNoReturn(ref pMsg, ref pTrout2, ref pMsgYesNo, ref pVbYesNo, ref pTermOn, ref pForce, ref pUseMyBox, ref doDontAsk, ref pSetSkip);
        }

        /// <summary>
        /// Identical to DoErrorsNoReturnStd except that the defaults pair the Cancel prompt with a
        /// YesNoCancel box, so a Cancel answer (2) reaches the caller through CommonM.retB.
        /// </summary>
        public static bool DoErrorsNoReturnStdCancel(ref string pMsg, ref string pErrCode, [Optional, DefaultParameterValue("Hit YES to continue, NO to terminate, Cancel to cancel operation")] ref string pMsgYesNo, [Optional, DefaultParameterValue(MsgBoxStyle.YesNoCancel)] ref MsgBoxStyle pVbYesNo, [Optional, DefaultParameterValue((short)7)] ref short pTermOn, [Optional, DefaultParameterValue(false)] ref bool pForce, [Optional, DefaultParameterValue(false)] ref bool pUseMyBox, [Optional, DefaultParameterValue(true)] ref bool pDoDontAsk, [Optional, DefaultParameterValue((short)1)] ref short pRetBDefault, [Optional, DefaultParameterValue(true)] ref bool pSetSkip)
        {
            string[] textArray2 = new string[] { CommonM.Msg, "\r\nRec#=", Conversions.ToString(CommonM.InCntWorkingOn), ", Name=", aIIFImporterM.TheName, " " };
            CommonM.Msg = string.Concat(textArray2);
            string[] textArray4 = new string[] { pErrCode, "\t", Conversions.ToString(CommonM.InCntWorkingOn), "\t", aIIFImporterM.TheName, "\t", aIIFImporterM.TheRefNo, "\t", pMsg };
            string pTrout2 = string.Concat(textArray4);
            bool doDontAsk = true;
            return DoErrorsNoReturn(ref pMsg, ref pTrout2, ref pMsgYesNo, ref pVbYesNo, ref pTermOn, ref pForce, ref pUseMyBox, ref doDontAsk, ref pSetSkip);
        }

        /// <summary>
        /// Takes a caller-built log line in pMsg2. Whatever style and box choice are passed, it
        /// sends YesNoCancel, the standard MsgBox path and don't-ask true.
        /// </summary>
        public static bool DoErrorsNoReturnCancel(ref string pMsg1, ref string pMsg2, [Optional, DefaultParameterValue("Hit YES to continue, NO to terminate, Cancel to cancel operation")] ref string pMsgYesNo, [Optional, DefaultParameterValue(MsgBoxStyle.YesNo)] ref MsgBoxStyle pVbYesNo, [Optional, DefaultParameterValue((short)7)] ref short pTermOn, [Optional, DefaultParameterValue(false)] ref bool pForce, [Optional, DefaultParameterValue(false)] ref bool pUseMyBox, [Optional, DefaultParameterValue(true)] ref bool pDoDontAsk, [Optional, DefaultParameterValue(true)] ref bool pSetSkip)
        {
            MsgBoxStyle vbStyle = MsgBoxStyle.YesNoCancel;
            bool useMyBox = false;
            bool doDontAsk = true;
            return DoErrorsNoReturn(ref pMsg1, ref pMsg2, ref pMsgYesNo, ref vbStyle, ref pTermOn, ref pForce, ref useMyBox, ref doDontAsk, ref pSetSkip);
        }

        /// <summary>
        /// Behaves exactly like DoErrorsNoReturnCancel.
        /// </summary>
        public static bool DoErrorsNoReturnCancelStop(ref string pMsg1, ref string pMsg2, [Optional, DefaultParameterValue("Hit YES to continue, NO to terminate, Cancel to cancel operation")] ref string pMsgYesNo, [Optional, DefaultParameterValue(MsgBoxStyle.YesNo)] ref MsgBoxStyle pVbYesNo, [Optional, DefaultParameterValue((short)7)] ref short pTermOn, [Optional, DefaultParameterValue(false)] ref bool pForce, [Optional, DefaultParameterValue(false)] ref bool pUseMyBox, [Optional, DefaultParameterValue(true)] ref bool pDoDontAsk, [Optional, DefaultParameterValue(true)] ref bool pSetSkip)
        {
            MsgBoxStyle vbStyle = MsgBoxStyle.YesNoCancel;
            bool useMyBox = false;
            bool doDontAsk = true;
            return DoErrorsNoReturn(ref pMsg1, ref pMsg2, ref pMsgYesNo, ref vbStyle, ref pTermOn, ref pForce, ref useMyBox, ref doDontAsk, ref pSetSkip);
        }

        /// <summary>
        /// Shows pMsg1 on the main form's status label with line breaks turned into spaces, then
        /// calls DoErrors with the prompt appended and pMsg2 flattened to one tab-separated line.
        /// Returns false when the stop-on options suppressed the dialog, true otherwise.
        /// </summary>
        public static bool DoErrorsNoReturn(ref string pMsg1, ref string pMsg2, [Optional, DefaultParameterValue("Hit YES to continue, NO to terminate")] ref string pMsgYesNo, [Optional, DefaultParameterValue(MsgBoxStyle.YesNo)] ref MsgBoxStyle pVbYesNo, [Optional, DefaultParameterValue((short)7)] ref short pTermOn, [Optional, DefaultParameterValue(false)] ref bool pForce, [Optional, DefaultParameterValue(false)] ref bool pUseMyBox, [Optional, DefaultParameterValue(true)] ref bool pDoDontAsk, [Optional, DefaultParameterValue(true)] ref bool pSetSkip)
        {
            bool flag;
            string debugMsg = "Do Errors No Return Entered " + pMsg2;
            short debugLevel = 5;
            bool debugFlag1 = false;
            bool debugFlag2 = true;
            bool debugFlag3 = true;
            CommonM.fnDebug(ref debugMsg, ref debugLevel, ref debugFlag1, ref debugFlag2, ref debugFlag3);
            // Loops only while the answer equals pTermOn and the user declines to terminate; each
            // extra pass logs and counts the message again. With no dialog retB is 1, so with the
            // default pTermOn of 7 the loop exits at once.
            while (true)
            {
                My.MyProject.Forms.frmMain.lblMsg.Text = Strings.Replace(pMsg1, "\r\n", " ", 1, -1, CompareMethod.Binary);
                flag = DoErrors(pMsg1 + "\r\n" + pMsgYesNo, pVbYesNo, Strings.Replace(pMsg2, "\r\n", "\t", 1, -1, CompareMethod.Binary), pForce, pUseMyBox, pDoDontAsk, true, pSetSkip);
                if (CommonM.retB != pTermOn)
                {
                    break;
                }
                // The confirmation answer replaces retB; anything but Yes leads back to the
                // original dialog.
                CommonM.retB = (int) Interaction.MsgBox("Are you sure you want to terminate?", MsgBoxStyle.YesNo, null);
                if (CommonM.retB == (int) MsgBoxResult.Yes)
                {
                    CommonM.CloseEnd();
                }
            }

            return flag;
        }

        /// <summary>
        /// Joins code, row, name and reference with tabs but type and message with a space; INFO,
        /// 5, ABC, 1001, Invoice, added gives "INFO\t5\tABC\t1001\tInvoice added". Display defaults
        /// to off; the result is always true.
        /// </summary>
        public static bool WriteLogFormated(ref string pName, ref string pRefNo, ref int pRow, ref string pMsg, ref string pType, [Optional, DefaultParameterValue("INFO")] ref string pErrCode, [Optional, DefaultParameterValue("")] ref string pListID, [Optional, DefaultParameterValue("")] ref string pTxnID, [Optional, DefaultParameterValue("")] ref string pEditSequence, [Optional, DefaultParameterValue(false)] ref bool pDisplay)
        {
            string pTrout2 = string.Concat(pErrCode, "\t", Conversions.ToString(pRow), "\t", pName, "\t", pRefNo, "\t", pType, " ", pMsg);
            bool logFlag = false;
            string logName = "";
            string logAmtStr = "";
            string logRefNo = "";
            string logDoingTrns = "";
            string logDate = "";
            WriteLog(ref pTrout2, ref pDisplay, ref logFlag, ref logName, ref logAmtStr, ref logRefNo, ref logDoingTrns, ref logDate, "", "");
            return true;
        }

        /// <summary>
        /// Hands the message and details to WriteLog unchanged, third flag false; unlike
        /// WriteLogFormated, display defaults to true.
        /// </summary>
        public static void WriteNew2Log(string pMsg, bool pDisplay = true, string pName = "", string pAmtStr = "", string pRefNo = "", string pDoingTrns = "", string pDate = "", string pType = "", string pTrns = "")
        {
            bool logFlag = false;
            WriteLog(ref pMsg, ref pDisplay, ref logFlag, ref pName, ref pAmtStr, ref pRefNo, ref pDoingTrns, ref pDate, pType, pTrns);
        }

        /// <summary>
        /// Logs one message, updates counts and error level, then decides whether to prompt.
        /// Returns false with no prompt unless forced or a stop-on option matches the severity.
        /// Otherwise it returns true after a dialog, or after logging CommonM.Msg when running
        /// silent. CommonM.retB holds the answer.
        /// </summary>
        public static bool DoErrors(string Msg2user, MsgBoxStyle Vb, string Msg2File, [Optional, DefaultParameterValue(false)] bool pForce, [Optional, DefaultParameterValue(false)] bool pUseMyBox, [Optional, DefaultParameterValue(true)] bool pDoDontAsk, [Optional, DefaultParameterValue(true)] bool pAddToErrCnt, [Optional, DefaultParameterValue(true)] bool pSetSkip)
        {
            string[] strArray;
            string str = "";
            // The company name is appended to both texts only when CommonM.thisPV is at least 9
            // and a name is set; it lands after the log line's last field.
            if (CommonM.thisPV >= 9 && (Operators.CompareString(qbCommon.QBCompanyName, "", false) != 0))
            {
                str = " Company=" + qbCommon.QBCompanyName;
                Msg2user = Msg2user + str;
                Msg2File = Msg2File + str;
            }
            str = "";
            string debugMsg = "Do Errors Entered " + Msg2user;
            short debugLevel = 5;
            bool debugFlag1 = false;
            bool debugFlag2 = true;
            bool debugFlag3 = true;
            CommonM.fnDebug(ref debugMsg, ref debugLevel, ref debugFlag1, ref debugFlag2, ref debugFlag3);
            frmMain myForm = My.MyProject.Forms.frmMain;
            string text1 = "";
            // The severity word is the text before the first tab; the bound check keeps text1
            // empty unless Split yields a first element.
            strArray = Strings.Split(Msg2File, "\t", -1, CompareMethod.Binary);
            if (Information.UBound(strArray, 1) >= 0)
            {
                text1 = strArray[0];
            }
            // Counting compares the first four letters case-insensitively, so "error\t..." adds to
            // TheCountsAR[0] while the exact-case checks below leave iErrLvl unchanged;
            // pAddToErrCnt false logs without counting.
            if (Operators.CompareString(Strings.UCase(Strings.Left(Msg2File, 4)), "ERRO", false) == 0)
            {
                if (pAddToErrCnt)
                {
                    CommonM.TheCountsAR[0]++;
                }
            }
            else if (Operators.CompareString(Strings.UCase(Strings.Left(Msg2File, 4)), "WARN", false) == 0)
            {
                if (pAddToErrCnt)
                {
                    CommonM.TheCountsAR[1]++;
                }
            }
            // The log line on one row, handed to the custom box as extra text.
            str = Strings.Replace(Msg2File, "\r\n", "\t", 1, -1, CompareMethod.Binary);
            // In testing mode, a line whose second field starts with "=", e.g. "ERROR\t=x", is a
            // program error: traced, shown as "Pgm Error", then CloseEnd.
            if (CommonM.MyTesting)
            {
                int tabPos = Strings.InStr(Msg2File, "\t", CompareMethod.Binary);
                if (tabPos > 0 && Operators.CompareString(Strings.Mid(str, tabPos + 1, 1), "=", false) == 0)
                {
                    CommonM.Msg = str;
                    debugLevel = 5;
                    debugFlag1 = false;
                    debugFlag2 = true;
                    debugFlag3 = true;
                    CommonM.fnDebug(ref CommonM.Msg, ref debugLevel, ref debugFlag1, ref debugFlag2, ref debugFlag3);
                    Interaction.MsgBox("Pgm Error " + CommonM.Msg, MsgBoxStyle.OkOnly, null);
                    CommonM.CloseEnd();
                }
            }
            // With no error log open, one named OUTPUT is opened first, so the line is written
            // either way.
            if (CommonM.ErrLogOpened)
            {
                WriteErr(Strings.Replace(Msg2File, "\r\n", "\t", 1, -1, CompareMethod.Binary), false, false);
            }
            else
            {
                string logName = "OUTPUT";
                bool openFlag1 = true;
                bool openFlag2 = true;
                OpenErrLog(ref logName, ref openFlag1, ref openFlag2, "");
                WriteErr(Strings.Replace(Msg2File, "\r\n", "\t", 1, -1, CompareMethod.Binary), false, false);
                debugMsg = "Error log closed and msg =" + Msg2File;
                debugLevel = 5;
                debugFlag1 = false;
                debugFlag2 = true;
                debugFlag3 = true;
                CommonM.fnDebug(ref debugMsg, ref debugLevel, ref debugFlag1, ref debugFlag2, ref debugFlag3);
            }
            // Answer 1 (MsgBoxResult.Ok) stands when no dialog runs, which differs from the
            // default terminate value 7.
            CommonM.retB = 1;
            // Exact severity words set iErrLvl: ERROR 9, WARNING 6, INFO 2; other words keep the
            // prior level. Only ERROR sets SkipSPLs, to pSetSkip.
            if (Operators.CompareString(text1, "ERROR", false) == 0)
            {
                CommonM.SkipSPLs = pSetSkip;
                CommonM.iErrLvl = 9;
            }
            else if (Operators.CompareString(text1, "WARNING", false) == 0)
            {
                CommonM.iErrLvl = 6;
            }
            else if (Operators.CompareString(text1, "INFO", false) == 0)
            {
                CommonM.iErrLvl = 2;
            }
            CommonM.retB = 1;
            string[] extraButtonsText = new string[1];
            extraButtonsText[0] = str;
            // Prompting needs pForce, Stop on all, or a matching stop option: Stop on info takes
            // ERROR, WARNING or INFO, Stop on warning ERROR or WARNING, Stop on error only ERROR.
            // With only Stop on warning checked, INFO returns false here.
            if ((((!pForce && !myForm.optStopOnAll.Checked) && (!myForm.optStopOnInfo.Checked || (Operators.CompareString(text1, "ERROR", false) != 0 && Operators.CompareString(text1, "WARNING", false) != 0 && Operators.CompareString(text1, "INFO", false) != 0))) && (!myForm.optStopOnWarning.Checked || (Operators.CompareString(text1, "ERROR", false) != 0 && Operators.CompareString(text1, "WARNING", false) != 0))) && (!myForm.optStopOnError.Checked || (Operators.CompareString(text1, "ERROR", false) != 0)))
            {
                return false;
            }
            // A negative style selects the custom four-button box, each button's Tag holding the
            // result it returns; if that form fails to load, a plain MsgBox is shown.
            if ((int) Vb < 0)
            {
                if (My.MyProject.Forms.frmBox.Logical_Form_Load())
                {
                    CommonM.CMD = My.MyProject.Forms.frmBox.cmds[0];
                    CommonM.CMD.Text = "Yes";
                    CommonM.CMD.Visible = true;
                    CommonM.CMD.Tag = MsgBoxResult.Yes;
                    CommonM.CMD = My.MyProject.Forms.frmBox.cmds[1];
                    CommonM.CMD.Text = "No";
                    CommonM.CMD.Visible = true;
                    CommonM.CMD.Tag = MsgBoxResult.No;
                    CommonM.CMD = My.MyProject.Forms.frmBox.cmds[2];
                    CommonM.CMD.Text = "OK";
                    CommonM.CMD.Visible = true;
                    CommonM.CMD.Tag = MsgBoxResult.Ok;
                    CommonM.CMD = My.MyProject.Forms.frmBox.cmds[3];
                    CommonM.CMD.Text = "CANCEL";
                    CommonM.CMD.Visible = true;
                    CommonM.CMD.Tag = MsgBoxResult.Cancel;
                    string pCaption = "IIFImporterQBO " + text1;
                    int boxLeft = 0;
                    int boxTop = 0;
                    Microsoft.VisualBasic.Compatibility.VB6.FormShowConstants showMode = Microsoft.VisualBasic.Compatibility.VB6.FormShowConstants.Modal;
                    bool boxFlag = false;
                    CommonM.retB = (int) BoxM.MyBox(ref Msg2user, ref Vb, ref pCaption, ref boxLeft, ref boxTop, ref extraButtonsText, ref pDoDontAsk, ref showMode, ref boxFlag);
                }
                else
                {
                    CommonM.retB = (int) Interaction.MsgBox(Msg2user, Vb, "IIFImporterQBO " + text1);
                }
            }
            else if (pUseMyBox)
            {
                // pUseMyBox shows the custom box with the caller's style.
                string pCaption = "IIFImporterQBO " + text1;
                int boxLeft = 0;
                int boxTop = 0;
                Microsoft.VisualBasic.Compatibility.VB6.FormShowConstants showMode = Microsoft.VisualBasic.Compatibility.VB6.FormShowConstants.Modal;
                bool boxFlag = false;
                CommonM.retB = (int) BoxM.MyBox(ref Msg2user, ref Vb, ref pCaption, ref boxLeft, ref boxTop, ref extraButtonsText, ref pDoDontAsk, ref showMode, ref boxFlag);
            }
            else if (!CommonM.RunSilent)
            {
                CommonM.retB = (int) Interaction.MsgBox(Msg2user, Vb, "IIFImporterQBO " + text1);
            }
            else
            {
                // Running silent nothing is shown: CommonM.Msg, not Msg2user, goes to the error
                // log and retB stays 1.
                WriteErr(CommonM.Msg, false, false);
            }
            return true;
        }

        /// <summary>
        /// Zero-based field positions: Sev 0 through DocNum 4, with Max 5.
        /// </summary>
        public enum ErrLogEnum
        {
            Sev,
            RecNo,
            ID,
            Msg,
            DocNum,
            Max
        }
    }
}
