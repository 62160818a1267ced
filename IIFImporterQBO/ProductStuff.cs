/*
 * Routes one mapped import field into a library object. Each entry point picks an index table and
 * a field array, using CommonHeaderM.sNdxAR and CommonM.Flds when none are passed, then calls
 * QBSetValFlds or QBSetValCommon, which check bounds and call the library's QBSetVal.
 */
namespace IIFImporterQBO
{
	using System.Runtime.InteropServices;

	using Microsoft.VisualBasic;
	using Microsoft.VisualBasic.CompilerServices;
	internal static partial class ProductStuff
	{

		/// <summary>
		/// Returns false, not 1/0/-1 as QBSetValS does. A negative slot, such as the -7 that
		/// Resetflds writes, means no column is mapped to pDat.
		/// </summary>
		public static object QBSetValNdx(object pObj, int pDat, bool pBlanksOK = false, bool pExceedsMaxLenIsErr = false, string[] pFlds = null, short[] pSPLNdxAR = null)
		{
			if (pDat < 0)
			{
				return false;
			}
			string[] lFlds = CommonM.Flds;
			if (!Information.IsNothing(pFlds))
			{
				lFlds = pFlds;
			}
			short[] tempNdxAR = CommonHeaderM.sNdxAR;
			if (pSPLNdxAR != null)
			{
				tempNdxAR = pSPLNdxAR;
			}
			if (tempNdxAR[pDat] < 0)
			{
				return false;
			}
			// Price and amount formatting are off on this path.
			return QBSetValFlds(pObj, (tempNdxAR)[pDat], pBlanksOK, lFlds, pExceedsMaxLenIsErr, false, false);
		}

		public static int QBSetValS(object pObj, object pDat, bool pBlanksOK = false, bool pExceedsMaxLenIsErr = false, short[] pNdxAR = null, string[] pFlds = null, bool pFormatPrice = false, bool pFormatAmt = false)
		{
			short[] tempNdxAR = CommonHeaderM.sNdxAR;
			string[] lFlds = CommonM.Flds;
			if (!Information.IsNothing(pNdxAR))
			{
				tempNdxAR = pNdxAR;
			}
			if (!Information.IsNothing(pFlds))
			{
				lFlds = pFlds;
			}
			// pDat goes through ToShort, so 3.0 or "3" both pick slot 3. The result is 1 when set,
			// 0 when unmapped and -1 when the library refused the value.
			return QBSetValCommon(pObj, Conversions.ToShort(pDat), tempNdxAR, lFlds, pBlanksOK, pExceedsMaxLenIsErr, pFormatPrice, pFormatAmt);
		}

		public static int QBSetValT(object pObj, object pDat, bool pBlanksOK = false, bool pExceedsMaxLenIsErr = false)
		{
			// Transaction lines use tNdxAR and TrnsFlds instead of the header tables, and price
			// and amount formatting stay off.
			return QBSetValCommon(pObj, Conversions.ToShort(pDat), CommonHeaderM.tNdxAR, CommonHeaderM.TrnsFlds, pBlanksOK, pExceedsMaxLenIsErr, false, false);
		}

		public static bool CreditCardCreditAddSubIIF([Optional, DefaultParameterValue("")] ref string pOutReason)
		{
			return false;
		}
	}
}
