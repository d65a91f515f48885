/*
 * Checks the Histograma class against hand-worked values. Each case builds one from a 1-based
 * array, using a class-count rule or a given count and a linear or log scale, then compares class
 * count, bounds, counts, frequencies or densities.
 */
using System.Linq;
using Xunit;
using H = Histograma.Histograma;

namespace Histograma.Tests
{
    public class HistogramaTests
    {
        // 1-based, as every caller passes it: element 0 is unused.
        static double[] Ten() { return new double[] { 0, 10, 0, 5, 1, 6, 2, 4, 3 }; }

        [Fact]
        public void FreedmanTakesTwiceTheInterquartileRangeOverTheCubeRootOfN()
        {
            // Sorted 0, 1, 2, 3, 4, 5, 6, 10: IQR = x(6) - x(2) = 4, width 2 * 4 / 8^(1/3) = 4,
            // and floor(10 / 4) = 2 classes.
            Assert.Equal(2, new H(Ten(), H.NumIntMeth.Freedman, H.ScaleX.Lin).NumInterval);
        }

        [Fact]
        public void CountsSumToNAndFrequenciesToOne()
        {
            // Element 0 is the unused slot, so the histogram covers twelve values.
            double[] data = { 0, 120.5, 98.2, 143.0, 87.6, 110.4, 132.9, 101.7, 95.3, 250.1, 76.4, 115.8, 104.2 };
            var h = new H(data, H.NumIntMeth.Knuth, H.ScaleX.Lin);
            Assert.Equal(12, h.Count.Sum());
            Assert.Equal(1.0, h.Freq.Sum(), 9);
            // Density times class width, summed over classes 1 to NumInterval, must give one;
            // class i spans IntervalBounds[i] to IntervalBounds[i + 1].
            Assert.Equal(1.0, Enumerable.Range(1, h.NumInterval).Sum(i => h.Dens[i] * (h.IntervalBounds[i + 1] - h.IntervalBounds[i])), 9);
        }

        [Fact]
        public void AGivenClassCountSplitsTheRangeEvenly()
        {
            // Width 2.5 from 0 to 10: {0, 1, 2}, {3, 4}, {5, 6}, {10}; the maximum falls in the last class.
            var h = new H(Ten(), 4, H.ScaleX.Lin);
            Assert.Equal(4, h.NumInterval);
            // Bounds are 1-based too: slot 0 holds 0, then five edges close four classes.
            Assert.Equal(new double[] { 0, 0, 2.5, 5, 7.5, 10 }, h.IntervalBounds);
            Assert.Equal(new[] { 0, 3, 2, 2, 1 }, h.Count);
        }

        [Fact]
        public void TheLogScaleHasGeometricBounds()
        {
            var h = new H(new double[] { 0, 1, 5, 50, 500, 1000 }, 3, H.ScaleX.Log);
            for (int i = 1; i <= 4; i++)
                Assert.Equal(System.Math.Pow(10, i - 1), h.IntervalBounds[i], 9);
            // 1 and 5 fall in [1, 10), 50 in [10, 100), and 500 with the maximum 1000 in the last
            // class.
            Assert.Equal(new[] { 0, 2, 1, 2 }, h.Count);
        }
    }
}
