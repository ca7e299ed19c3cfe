namespace CYDAFEN.ReportGenerator.Data.HelperMethods
{
	using System;
    using System.Linq;

    public static class ArrayMethods
    {
        /// <summary>
        /// Returns the number of values that are greater than 0 in given array.
        /// </summary>
        /// <param name="array">The input array.</param>
        public static int ValuesBiggerThanZeroInArray(int[] array)
        {
            // A null or empty array counts as having no positive values rather than throwing.
            if (array == null || array.Length == 0)
            {
                return 0;
            }

            int count = 0;
            for (int i = 0; i < array.Length; ++i)
            {
                if (array[i] > 0)
                {
                    ++count;
                }
            }

            return count;
        }

        /// <summary>
        /// Returns the number of values that are greater than 0 in given array.
        /// </summary>
        /// <param name="array">The input array.</param>
        public static int ValuesBiggerThanZeroInArray(double[] array)
        {
            // The same rules as the int overload apply. NaN is never counted because NaN > 0 is
            // false.
            if (array == null || array.Length == 0)
            {
                return 0;
            }

            int count = 0;
            for (int i = 0; i < array.Length; ++i)
            {
                if (array[i] > 0)
                {
                    ++count;
                }
            }

            return count;
        }

        /// <summary>
        /// Returns the largest value in given array. 
        /// It returns int.MinValue if the array is null or empty.
        /// </summary>
        /// <param name="array">The input array.</param>
        public static int FindPeakValue(this int[] array)
        {
            // The int.MinValue seed is also the result for null or empty input, so callers cannot
            // tell it apart from an array whose largest element really is int.MinValue.
            int peak = int.MinValue;

            if (array == null || array.Length == 0)
            {
                return peak;
            }

            for (int i = 0; i < array.Length; ++i)
            {
                if (peak < array[i])
                {
                    peak = array[i];
                }
            }

            return peak;
        }

        /// <summary>
        /// Returns the largest value in given array. 
        /// It returns double.MinValue if the array is null or empty.
        /// </summary>
        /// <param name="array">The input array.</param>
        public static double FindPeakValue(this double[] array)
        {
            // double.MinValue is the most negative finite double, not the smallest positive one.
            // NaN elements never replace the peak because the comparison is false.
            double peak = double.MinValue;
			
            if (array == null || array.Length == 0)
            {
                return peak;
            }

            for (int i = 0; i < array.Length; ++i)
            {
                if (peak < array[i])
                {
                    peak = array[i];
                }
            }

            return peak;
        }

        /// <summary>
        /// Sorts the supplied array and returns the value at the given percentile.
        /// </summary>
        /// <param name="array">The array.</param>
        /// <param name="percentile">The percentile to return.</param>
        /// <param name="ignoreZeroWhenCalcPercentile">if set to <c>true</c> zero values are ignored.</param>
        /// <exception cref="System.ArgumentNullException">array</exception>
        /// <exception cref="System.ArgumentException">The percentile must be between 0 and 100.</exception>
        public static double FindPercentileResult(double[] array, int percentile, bool ignoreZeroWhenCalcPercentile)
        {
            if (array == null)
            {
                throw new ArgumentNullException("array");
            }

            if (percentile < 0 || percentile > 100)
            {
                throw new ArgumentException("The percentile must be between 0 and 100.");
            }

            // Filtering builds a new array, so the caller's array is left unsorted. Without
            // filtering, the sort below reorders the caller's array in place.
            if (ignoreZeroWhenCalcPercentile)
            {
                var list = array.ToList();
                list.RemoveAll(x => x == 0);
                array = list.ToArray();
            }

            // If every value was zero and got filtered out, there is no value to rank: 0.
            if (array.Length == 0)
            {
                return 0;
            }
            System.Array.Sort(array);

            // This uses nearest rank, with Math.Round's default banker's rounding. For 10 values
            // at 90: round(9) - 1 = 8. For 5 values at 50: round(2.5) = 2, giving index 1.
            int index = (int)System.Math.Round((percentile / 100.0) * array.Length) - 1;
            // A low percentile can round to rank 0, for example 0 or 4 with 10 values, so the
            // index is clamped to the first element.
            if (index < 0)
            {
                index = 0;
            }

            double returnedValue = array[index];

            return returnedValue;
        }

        /// <summary>
        /// Copies a one-based array (as returned from a COM component) into a zero-based array.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="array">The one-based array.</param>
        /// <returns>The zero-based copy, or null if the array is null.</returns>
        public static T[] ToZeroBasedArray<T>(this System.Array array)
        {
            if (array == null)
            {
                return null;
            }

            // Length counts all elements whatever the lower bound, so the copy takes every element
            // starting from index 1.
            int length = array.Length;
            T[] result = new T[length];
            // Source index 1 assumes the array's lower bound is 1, as COM SAFEARRAYs usually are.
            System.Array.Copy(array, 1, result, 0, length);

            return result;
        }
    }
}
