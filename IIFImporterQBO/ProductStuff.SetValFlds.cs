namespace IIFImporterQBO
{
	using Microsoft.VisualBasic;

	internal static partial class ProductStuff
	{
		/// <summary>Sets pObj from field pFlds[pFldNdx] through the library's QBSetVal; the library's answer is returned.</summary>
		public static object QBSetValFlds(object pObj, short pFldNdx, bool pBlanksOK, string[] pFlds, bool pExceedsMaxLenIsErr, bool pFormatPrice, bool pFormatAmt)
		{
			if (pFlds == null || pFldNdx < 0 || pFldNdx > Information.UBound(pFlds))
				return false;
			string reason = "";
			return qbCommon.aQBCom.QBSetVal(ref pObj, pFlds[pFldNdx], pBlanksOK, false, pFormatAmt, pExceedsMaxLenIsErr, pFormatPrice, ref reason);
		}

		/// <summary>Sets pObj from the field that pNdxAR maps for pDat: 1 when set, 0 when the field is not mapped, -1 when the library refused it.</summary>
		public static int QBSetValCommon(object pObj, short pDat, short[] pNdxAR, string[] pFlds, bool pBlanksOK, bool pExceedsMaxLenIsErr, bool pFormatPrice, bool pFormatAmt)
		{
			if (pNdxAR == null || pDat < 0 || pDat > Information.UBound(pNdxAR) || pNdxAR[pDat] < 0)
				return 0;
			object ok = QBSetValFlds(pObj, pNdxAR[pDat], pBlanksOK, pFlds, pExceedsMaxLenIsErr, pFormatPrice, pFormatAmt);
			return Microsoft.VisualBasic.CompilerServices.Conversions.ToBoolean(ok) ? 1 : -1;
		}
	}
}
