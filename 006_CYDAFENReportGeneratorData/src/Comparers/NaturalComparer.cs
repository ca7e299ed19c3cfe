/*
 * Orders strings so that runs of digits compare by their number, which puts "Room9" before
 * "Room10". Compare splits each string into text and digit parts and compares the parts pairwise.
 * Each split is cached per string in a dictionary that keeps growing for as long as the comparer
 * lives.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace CYDAFEN.ReportGenerator.Data.Comparers
{
    public class NaturalComparer : Comparer<string>, IDisposable
    {

        #region Private Member Variables

        Dictionary<string, string[]> _table;

        #endregion

        #region Public Methods

        public NaturalComparer()
        {
            _table = new Dictionary<string, string[]>();
        }

        public void Dispose()
        {
            _table.Clear();
            _table = null;
        }

        #endregion

        #region Private Methods

        public override int Compare(string x, string y)
        {
            if (x == y) return 0;

            // A null sorts after any non-null string.
            if (x == null) return 1;
            if (y == null) return -1;

            string[] x1, y1;
            if (!_table.TryGetValue(x, out x1))
            {
                // The capture group keeps digit runs as parts of their own. "Room10" splits into
                // "Room", "10" and an empty trailing part.
                x1 = Regex.Split(x.Replace(" ", " "), "([0-9]+)");
                _table.Add(x, x1);
            }
            if (!_table.TryGetValue(y, out y1))
            {
                y1 = Regex.Split(y.Replace(" ", " "), "([0-9]+)");
                _table.Add(y, y1);
            }

            for (int i = 0; i < x1.Length && i < y1.Length; i++)
            {
                if (x1[i] != y1[i]) return PartCompare(x1[i], y1[i]);
            }
            // When every shared part matches, the number of parts alone decides the order.
            if (y1.Length > x1.Length) return 1;
            if (x1.Length > y1.Length) return -1;
            return 0;
        }

        private static int PartCompare(string left, string right)
        {
            // A numeric order is used only when both parts parse as int. Digit runs too large for
            // int fall back to string order.
            if (!int.TryParse(left, out int x))
                return left.CompareTo(right);

            if (!int.TryParse(right, out int y))
                return left.CompareTo(right);

            return x.CompareTo(y);
        }

        #endregion

    }
}
