/*
 * Sorts strings by their numeric value, ascending by default or descending if the constructor is
 * given that order. A lone "-" sorts as zero, and any other string that does not parse compares
 * equal to everything.
 */
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;

namespace CYDAFEN.Controls.Tree
{
	public class DecimalComparer : IComparer<string>
	{
		private SortOrder order;

		public DecimalComparer()
		{
			order = SortOrder.Ascending;
		}

		public DecimalComparer(SortOrder order)
		{
			this.order = order;
		}

		public int Compare(string x, string y)
		{
			int iRtn = 0;
			double fx = 0;
			double fy = 0;
			// Because the "-" check comes first, TryParse is skipped and fx keeps its zero.
			if (x != "-" && double.TryParse(x, out fx) == false)
				return 0;
			if (y != "-" && double.TryParse(y, out fy) == false)
				return 0;

			if (fx > fy)
			{
				iRtn = 1;
			}
			else if (fx == fy)
			{
				iRtn = 0;
			}
			else if (fx < fy)
			{
				iRtn = -1;
			}

			if (this.order == SortOrder.Descending)
				iRtn *= -1;

			return iRtn;
		}
	}
}
